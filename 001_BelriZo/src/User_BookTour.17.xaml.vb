Partial Public NotInheritable Class User_BookTour
    Inherits System.Windows.Controls.UserControl

    Friend WithEvents lblMerchName As System.Windows.Controls.Label
    Friend WithEvents lblMerchFee As System.Windows.Controls.Label
    Friend WithEvents lblMerchRev As System.Windows.Controls.Label
    Friend WithEvents LabelControl28 As System.Windows.Controls.Label
    Friend WithEvents lblMerchStaff As System.Windows.Controls.Label
    Friend WithEvents lblMerchRange As System.Windows.Controls.Label
    Friend WithEvents bRadioBudgetDown As System.Windows.Controls.Button
    Friend WithEvents bRadioBudgetUp As System.Windows.Controls.Button
    Friend WithEvents bTVBudgetDown As System.Windows.Controls.Button
    Friend WithEvents bTVBudgetUp As System.Windows.Controls.Button
    Friend WithEvents bWebBudgetDown As System.Windows.Controls.Button

End Class
