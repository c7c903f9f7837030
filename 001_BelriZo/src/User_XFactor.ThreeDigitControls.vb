' Declares the WPF controls of the NotInheritable user control User_XFactor as Friend WithEvents
' fields: labels, text blocks, one canvas, progress bars and two images. Any method of the class
' with a Handles clause on one of these fields is wired to that control's events, and each field
' stays Nothing until a control is assigned to it.
Imports System.Windows.Controls.Primitives
Imports MySql.Data.MySqlClient
Partial Public NotInheritable Class User_XFactor
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Assigning a new control to a WithEvents field detaches Handles-bound handlers from the old
    ''' instance and attaches them to the new one, and assigning Nothing detaches them; the same
    ''' holds for every field below.
    ''' </summary>
    Friend WithEvents TextBlock001 As System.Windows.Controls.TextBlock

    Friend WithEvents Label002 As System.Windows.Controls.Label

    Friend WithEvents TextBlock003 As System.Windows.Controls.TextBlock

    Friend WithEvents Label004 As System.Windows.Controls.Label

    Friend WithEvents TextBlock005 As System.Windows.Controls.TextBlock

    Friend WithEvents Label006 As System.Windows.Controls.Label

    Friend WithEvents TextBlock007 As System.Windows.Controls.TextBlock

    ''' <summary>
    ''' A Canvas places its children at absolute Canvas.Left and Canvas.Top offsets rather than by
    ''' flowing layout, so its children keep fixed positions when the control is resized.
    ''' </summary>
    Friend WithEvents Canvas008 As System.Windows.Controls.Canvas

    Friend WithEvents Label009 As System.Windows.Controls.Label

    Friend WithEvents Label010 As System.Windows.Controls.Label

    Friend WithEvents Label011 As System.Windows.Controls.Label

    Friend WithEvents Label012 As System.Windows.Controls.Label

    Friend WithEvents Label013 As System.Windows.Controls.Label

    Friend WithEvents Label015 As System.Windows.Controls.Label

    Friend WithEvents Label016 As System.Windows.Controls.Label

    ''' <summary>
    ''' A ProgressBar's Value is coerced into its Minimum to Maximum range, 0 to 100 unless changed,
    ''' so setting 150 with the defaults shows a full bar at 100; this applies to each ProgressBar
    ''' field here.
    ''' </summary>
    Friend WithEvents ProgressBar017 As System.Windows.Controls.ProgressBar

    Friend WithEvents ProgressBar018 As System.Windows.Controls.ProgressBar

    Friend WithEvents Label019 As System.Windows.Controls.Label

    Friend WithEvents Label020 As System.Windows.Controls.Label

    Friend WithEvents Label021 As System.Windows.Controls.Label

    Friend WithEvents TextBlock022 As System.Windows.Controls.TextBlock

    Friend WithEvents Label023 As System.Windows.Controls.Label

    Friend WithEvents TextBlock024 As System.Windows.Controls.TextBlock

    Friend WithEvents Label025 As System.Windows.Controls.Label

    Friend WithEvents TextBlock026 As System.Windows.Controls.TextBlock

    Friend WithEvents Label027 As System.Windows.Controls.Label

    Friend WithEvents TextBlock028 As System.Windows.Controls.TextBlock


    Friend WithEvents Label030 As System.Windows.Controls.Label

    Friend WithEvents Label031 As System.Windows.Controls.Label

    Friend WithEvents Label032 As System.Windows.Controls.Label

    Friend WithEvents Label033 As System.Windows.Controls.Label

    Friend WithEvents Label034 As System.Windows.Controls.Label

    Friend WithEvents Label035 As System.Windows.Controls.Label

    Friend WithEvents Label036 As System.Windows.Controls.Label

    Friend WithEvents Label037 As System.Windows.Controls.Label

    Friend WithEvents ProgressBar038 As System.Windows.Controls.ProgressBar

    Friend WithEvents ProgressBar039 As System.Windows.Controls.ProgressBar

    Friend WithEvents Label040 As System.Windows.Controls.Label

    Friend WithEvents Label041 As System.Windows.Controls.Label

    ''' <summary>
    ''' An Image draws nothing until its Source is set.
    ''' </summary>
    Friend WithEvents Image042 As System.Windows.Controls.Image

    Friend WithEvents TextBlock043 As System.Windows.Controls.TextBlock


    Friend WithEvents Label046 As System.Windows.Controls.Label

    Friend WithEvents Image047 As System.Windows.Controls.Image


    Friend WithEvents Label049 As System.Windows.Controls.Label

    Friend WithEvents Label050 As System.Windows.Controls.Label


    Friend WithEvents Label052 As System.Windows.Controls.Label


    Friend WithEvents Label055 As System.Windows.Controls.Label

    Friend WithEvents ProgressBar056 As System.Windows.Controls.ProgressBar


    Friend WithEvents Label058 As System.Windows.Controls.Label

    Friend WithEvents Label059 As System.Windows.Controls.Label


    Friend WithEvents Label062 As System.Windows.Controls.Label


    Friend WithEvents Label065 As System.Windows.Controls.Label


    Friend WithEvents Label068 As System.Windows.Controls.Label


    Friend WithEvents Label071 As System.Windows.Controls.Label


    Friend WithEvents Label074 As System.Windows.Controls.Label


    Friend WithEvents Label077 As System.Windows.Controls.Label


    Friend WithEvents Label079 As System.Windows.Controls.Label

    Friend WithEvents Label080 As System.Windows.Controls.Label


    Friend WithEvents Label082 As System.Windows.Controls.Label

    Friend WithEvents ProgressBar083 As System.Windows.Controls.ProgressBar


    Friend WithEvents Label085 As System.Windows.Controls.Label

End Class
