Imports System.Windows.Controls
Imports Xceed.Wpf.Toolkit

Partial Public NotInheritable Class User_XFactor
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' WithEvents lets handlers attach through Handles clauses; these fields stay Nothing until
    ''' InitializeComponent has loaded the markup, so nothing should read them before that.
    ''' </summary>
    Friend WithEvents Label170 As Label
    Friend WithEvents Label171 As Label
    Friend WithEvents Label173 As Label
    Friend WithEvents Label174 As Label
    Friend WithEvents ProgressBar11 As ProgressBar
    Friend WithEvents ProgressBar12 As ProgressBar
    Friend WithEvents Label175 As Label
    Friend WithEvents Label176 As Label
    Friend WithEvents TextBlock5 As TextBlock
    Friend WithEvents ShowFinishedCanvas As Canvas
    Friend WithEvents ShowHasFinishedCanvas As Canvas
    Friend WithEvents XFactorStartTimeLabel As Label
    Friend WithEvents TheJudgesCanvas As Canvas
    Friend WithEvents Canvas3 As Canvas
    Friend WithEvents Label14 As Label
    Friend WithEvents CurrentHostNameLabel As Label
    Friend WithEvents CurrentHostSalaryLabel As Label
    Friend WithEvents Label32 As Label
    Friend WithEvents CurrentHostContractedLabel As Label
    Friend WithEvents CurrentHostRemainingLabel As Label
    Friend WithEvents Canvas5 As Canvas
    Friend WithEvents CurrentJudgeNameLabel As Label
    Friend WithEvents CurrentJudgeSalaryLabel As Label
    Friend WithEvents Label95 As Label
    Friend WithEvents CurrentJudgeContractedLabel As Label
    Friend WithEvents Label99 As Label
    Friend WithEvents CurrentJudgeRemainingLabel As Label
    Friend WithEvents CurrentJudgesList As ListBox
    Friend WithEvents PromoteArtistCanvas As Canvas
    Friend WithEvents PromoteMakeOfferCanvas As Canvas
    Friend WithEvents PromoteArtistsComboBox As ComboBox
    ''' <summary>
    ''' LongUpDown holds a nullable Long, so its Value can be Nothing when the box is empty.
    ''' </summary>
    Friend WithEvents PromoteAmountUpDown As LongUpDown
    Friend WithEvents PromoteArtistButton As Button
    Friend WithEvents HelpPromoteImage As Image
    Friend WithEvents PromoteCannotCanvas As Canvas
    Friend WithEvents PromoteWhyCannotLabel As Label

    ''' <summary>
    ''' Guards InitializeComponent so it runs only once; a repeated call returns before
    ''' LoadComponent instead of loading the markup into this instance again.
    ''' </summary>
    Private _isInitialized As Boolean

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub InitializeComponent()
        If _isInitialized Then
            Return
        End If
        _isInitialized = True
        Dim resourceLocater As System.Uri = New System.Uri(StringDecoder.GetString(1203266958), System.UriKind.Relative)
        System.Windows.Application.LoadComponent(Me, resourceLocater)
    End Sub

End Class
