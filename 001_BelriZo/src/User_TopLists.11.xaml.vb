Imports System.Data.SqlClient
Imports MySql
Imports MySql.Data.MySqlClient
Imports System.Windows.Interop.Imaging
Imports System

Partial Public NotInheritable Class User_TopLists
    Inherits System.Windows.Controls.UserControl
    Implements System.Windows.Markup.IComponentConnector


    ''' <summary>
    ''' Each field is filled in when the markup is loaded, by the IComponentConnector that this
    ''' class implements. Until then it is Nothing, so nothing may read these labels before the
    ''' control has been initialised. Keep each field name in step with the matching element name in
    ''' the markup.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Controls.Label

    Friend WithEvents Label2 As System.Windows.Controls.Label

    Friend WithEvents Label3 As System.Windows.Controls.Label

    Friend WithEvents Label4 As System.Windows.Controls.Label

    Friend WithEvents Label5 As System.Windows.Controls.Label

    Friend WithEvents Label6 As System.Windows.Controls.Label

    Friend WithEvents Label7 As System.Windows.Controls.Label

    Friend WithEvents Label8 As System.Windows.Controls.Label

    Friend WithEvents Label9 As System.Windows.Controls.Label

    Friend WithEvents Label10 As System.Windows.Controls.Label

    Friend WithEvents Label11 As System.Windows.Controls.Label

    Friend WithEvents Label12 As System.Windows.Controls.Label

    Friend WithEvents Label13 As System.Windows.Controls.Label

    Friend WithEvents Label14 As System.Windows.Controls.Label

    Friend WithEvents Label15 As System.Windows.Controls.Label

    Friend WithEvents Label16 As System.Windows.Controls.Label

    Friend WithEvents Label17 As System.Windows.Controls.Label

    Friend WithEvents Label18 As System.Windows.Controls.Label

    Friend WithEvents Label19 As System.Windows.Controls.Label

    Friend WithEvents Label20 As System.Windows.Controls.Label

    Friend WithEvents Label21 As System.Windows.Controls.Label

    Friend WithEvents Label22 As System.Windows.Controls.Label

    Friend WithEvents Label23 As System.Windows.Controls.Label

    Friend WithEvents Label24 As System.Windows.Controls.Label

    Friend WithEvents Label25 As System.Windows.Controls.Label

    Friend WithEvents Label26 As System.Windows.Controls.Label

    Friend WithEvents Label27 As System.Windows.Controls.Label

    Friend WithEvents Label28 As System.Windows.Controls.Label

    Friend WithEvents Label29 As System.Windows.Controls.Label

    Friend WithEvents Label30 As System.Windows.Controls.Label

    Friend WithEvents Label31 As System.Windows.Controls.Label

    Friend WithEvents Label32 As System.Windows.Controls.Label

    Friend WithEvents Label33 As System.Windows.Controls.Label

    Friend WithEvents Label34 As System.Windows.Controls.Label

    Friend WithEvents Label35 As System.Windows.Controls.Label

    Friend WithEvents Label36 As System.Windows.Controls.Label

    Friend WithEvents Label37 As System.Windows.Controls.Label

    Friend WithEvents Label38 As System.Windows.Controls.Label

    Friend WithEvents Label39 As System.Windows.Controls.Label

    Friend WithEvents Label40 As System.Windows.Controls.Label

    Friend WithEvents Label41 As System.Windows.Controls.Label

    Friend WithEvents Label42 As System.Windows.Controls.Label

    Friend WithEvents Label43 As System.Windows.Controls.Label

    Friend WithEvents Label44 As System.Windows.Controls.Label

    Friend WithEvents Label45 As System.Windows.Controls.Label

    Friend WithEvents Label46 As System.Windows.Controls.Label

    Friend WithEvents Label47 As System.Windows.Controls.Label

    Friend WithEvents Label48 As System.Windows.Controls.Label

    Friend WithEvents Label49 As System.Windows.Controls.Label

    ''' <summary>
    ''' A Canvas does not arrange its children. Any label placed in it stays where its Canvas.Left
    ''' and Canvas.Top values put it, so moving or adding entries means setting those values in
    ''' code.
    ''' </summary>
    Friend WithEvents CanvasPanel As System.Windows.Controls.Canvas

    ''' <summary>
    ''' The label fields resume at 51 after CanvasPanel. Code that picks a label by its number has
    ''' to allow for that break.
    ''' </summary>
    Friend WithEvents Label51 As System.Windows.Controls.Label

    Friend WithEvents Label52 As System.Windows.Controls.Label

    Friend WithEvents Label53 As System.Windows.Controls.Label

    Friend WithEvents Label54 As System.Windows.Controls.Label

    Friend WithEvents Label55 As System.Windows.Controls.Label

    Friend WithEvents Label56 As System.Windows.Controls.Label

    Friend WithEvents Label57 As System.Windows.Controls.Label

    Friend WithEvents Label58 As System.Windows.Controls.Label

    Friend WithEvents Label59 As System.Windows.Controls.Label

    Friend WithEvents Label60 As System.Windows.Controls.Label

    Friend WithEvents Label61 As System.Windows.Controls.Label

    Friend WithEvents Label62 As System.Windows.Controls.Label

    Friend WithEvents Label63 As System.Windows.Controls.Label

    Friend WithEvents Label64 As System.Windows.Controls.Label

    Friend WithEvents Label65 As System.Windows.Controls.Label

    Friend WithEvents Label66 As System.Windows.Controls.Label

    Friend WithEvents Label67 As System.Windows.Controls.Label

    Friend WithEvents Label68 As System.Windows.Controls.Label

    Friend WithEvents Label69 As System.Windows.Controls.Label

    Friend WithEvents Label70 As System.Windows.Controls.Label

    Friend WithEvents Label71 As System.Windows.Controls.Label

    Friend WithEvents Label72 As System.Windows.Controls.Label

    Friend WithEvents Label73 As System.Windows.Controls.Label

    Friend WithEvents Label74 As System.Windows.Controls.Label

    Friend WithEvents Label75 As System.Windows.Controls.Label

    Friend WithEvents Label76 As System.Windows.Controls.Label

    Friend WithEvents Label77 As System.Windows.Controls.Label

    Friend WithEvents Label78 As System.Windows.Controls.Label

    Friend WithEvents Label79 As System.Windows.Controls.Label

    Friend WithEvents Label80 As System.Windows.Controls.Label

    Friend WithEvents Label81 As System.Windows.Controls.Label

    Friend WithEvents Label82 As System.Windows.Controls.Label

    Friend WithEvents Label83 As System.Windows.Controls.Label

    Friend WithEvents Label84 As System.Windows.Controls.Label

    Friend WithEvents Label85 As System.Windows.Controls.Label

    Friend WithEvents Label86 As System.Windows.Controls.Label

    Friend WithEvents Label87 As System.Windows.Controls.Label

    Friend WithEvents Label88 As System.Windows.Controls.Label

    Friend WithEvents Label89 As System.Windows.Controls.Label

    Friend WithEvents Label90 As System.Windows.Controls.Label
End Class
