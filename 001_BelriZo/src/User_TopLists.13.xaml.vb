Imports MySql.Data.MySqlClient.MySqlConnection
Imports BelriZo.MySqlCredentials
Imports System.Data.Sql
Imports System.Windows
Imports Xceed.Wpf.Toolkit
Imports System.Windows.Controls
Imports MySql.Data.MySqlClient

Partial Public NotInheritable Class User_TopLists
    Inherits UserControl

    ''' <summary>
    ''' Every field here starts as Nothing, so reading a label or canvas before it has been assigned
    ''' throws a NullReferenceException. WithEvents lets Handles clauses in this class attach to
    ''' these controls. Assigning a different control to a field moves those handlers to the new
    ''' control.
    ''' </summary>
    Friend WithEvents TopListLabel012 As System.Windows.Controls.Label
    ''' <summary>
    ''' The entry labels run from 01 to 85 without gaps. They are separate fields, not an array, so
    ''' filling them takes one reference per label by name, and adding an entry means adding a
    ''' field.
    ''' </summary>
    Friend WithEvents TopListEntryLabel01 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel02 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel03 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel04 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel05 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel06 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel07 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel08 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel09 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel10 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel11 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel12 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel13 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel14 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel15 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel16 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel17 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel18 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel19 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel20 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel21 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel22 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel23 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel24 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel25 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel26 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel27 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel28 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel29 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel30 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel31 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel32 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel33 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel34 As System.Windows.Controls.Label
    ''' <summary>
    ''' Where a canvas sits among the label declarations has no effect on which labels it holds or
    ''' where they appear, because field order does not shape the visual tree.
    ''' </summary>
    Friend WithEvents TopListCanvas1 As System.Windows.Controls.Canvas
    Friend WithEvents TopListEntryLabel35 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel36 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel37 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel38 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel39 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel40 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel41 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel42 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel43 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel44 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel45 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel46 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel47 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel48 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel49 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel50 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel51 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel52 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel53 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel54 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel55 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel56 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel57 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel58 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel59 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel60 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel61 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel62 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel63 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel64 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel65 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel66 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel67 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel68 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel69 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel70 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel71 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel72 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel73 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel74 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel75 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel76 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel77 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel78 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel79 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel80 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel81 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel82 As System.Windows.Controls.Label
    ''' <summary>
    ''' As with TopListCanvas1, declaring this canvas between entries 82 and 83 does not split the
    ''' entries between the two canvases.
    ''' </summary>
    Friend WithEvents TopListCanvas2 As System.Windows.Controls.Canvas
    Friend WithEvents TopListEntryLabel83 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel84 As System.Windows.Controls.Label
    Friend WithEvents TopListEntryLabel85 As System.Windows.Controls.Label
    ''' <summary>
    ''' Friend access makes these fields reachable from anywhere in the same assembly but not from
    ''' other assemblies, so other parts of the screen can set label text directly.
    ''' </summary>
    Friend WithEvents TopListLabel874 As System.Windows.Controls.Label

End Class
