Imports System.Net.Mail
Imports System.Security.Cryptography
Imports MySql.Data.MySqlClient

Imports System.Windows
Imports System.Windows.Media.Animation
Imports Microsoft.Win32
Imports System.Threading.Thread
Imports System.Windows.Controls
Imports System.Windows.Controls.DataVisualization.Charting

Partial Public NotInheritable Class User_SingleStart
    Inherits UserControl


End Class
