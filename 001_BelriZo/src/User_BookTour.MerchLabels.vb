' Declares six Label fields and one Button field on this partial WPF user control, all WithEvents,
' so that methods can attach to their events through Handles clauses.
Partial Public NotInheritable Class User_BookTour
    Inherits System.Windows.Controls.UserControl

    Friend WithEvents lblMerchName As System.Windows.Controls.Label
    Friend WithEvents lblMerchFee As System.Windows.Controls.Label
    Friend WithEvents lblMerchRev As System.Windows.Controls.Label
    Friend WithEvents LabelControl28 As System.Windows.Controls.Label
    Friend WithEvents lblMerchStaff As System.Windows.Controls.Label
    Friend WithEvents lblMerchRange As System.Windows.Controls.Label
    Friend WithEvents bWebBudgetDown As System.Windows.Controls.Button

End Class
