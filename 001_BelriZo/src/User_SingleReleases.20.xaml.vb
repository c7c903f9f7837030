Imports MySql.Data.MySqlClient

Partial Public NotInheritable Class User_SingleReleases
    Inherits System.Windows.Controls.UserControl

    Friend WithEvents day18Canvas As System.Windows.Controls.Canvas
    Friend WithEvents day18Label As System.Windows.Controls.Label
    Friend WithEvents selectDay18Button As System.Windows.Controls.Button
    Friend WithEvents day19Canvas As System.Windows.Controls.Canvas
    Friend WithEvents day19Label As System.Windows.Controls.Label
    Friend WithEvents selectDay19Button As System.Windows.Controls.Button
    Friend WithEvents day20Canvas As System.Windows.Controls.Canvas
    Friend WithEvents day20Label As System.Windows.Controls.Label
    Friend WithEvents selectDay20Button As System.Windows.Controls.Button
    Friend WithEvents day21Canvas As System.Windows.Controls.Canvas
    Friend WithEvents day21Label As System.Windows.Controls.Label
    Friend WithEvents selectDay21Button As System.Windows.Controls.Button
    Friend WithEvents day22Canvas As System.Windows.Controls.Canvas
    Friend WithEvents day22Label As System.Windows.Controls.Label
    Friend WithEvents selectDay22Button As System.Windows.Controls.Button
    Friend WithEvents day23Canvas As System.Windows.Controls.Canvas
    Friend WithEvents day23Label As System.Windows.Controls.Label
    Friend WithEvents selectDay23Button As System.Windows.Controls.Button
    Friend WithEvents day24Canvas As System.Windows.Controls.Canvas
    Friend WithEvents day24Label As System.Windows.Controls.Label
    Friend WithEvents selectDay24Button As System.Windows.Controls.Button
    Friend WithEvents day25Canvas As System.Windows.Controls.Canvas
    Friend WithEvents day25Label As System.Windows.Controls.Label
    Friend WithEvents selectDay25Button As System.Windows.Controls.Button
    Friend WithEvents day26Canvas As System.Windows.Controls.Canvas
    Friend WithEvents day26Label As System.Windows.Controls.Label
    Friend WithEvents selectDay26Button As System.Windows.Controls.Button
    Friend WithEvents day27Canvas As System.Windows.Controls.Canvas
    Friend WithEvents day27Label As System.Windows.Controls.Label
    Friend WithEvents selectDay27Button As System.Windows.Controls.Button
    Friend WithEvents day28Canvas As System.Windows.Controls.Canvas
    Friend WithEvents day28Label As System.Windows.Controls.Label
    Friend WithEvents selectDay28Button As System.Windows.Controls.Button
    Friend WithEvents day29Canvas As System.Windows.Controls.Canvas
    Friend WithEvents day29Label As System.Windows.Controls.Label
    Friend WithEvents selectDay29Button As System.Windows.Controls.Button
    Friend WithEvents day30Canvas As System.Windows.Controls.Canvas
    Friend WithEvents day30Label As System.Windows.Controls.Label
    Friend WithEvents selectDay30Button As System.Windows.Controls.Button
    ''' <summary>
    ''' The two region labels are separate fields, so setting one region's release text leaves the
    ''' other unchanged.
    ''' </summary>
    Friend WithEvents naReleaseLabel As System.Windows.Controls.Label
    Friend WithEvents ukReleaseLabel As System.Windows.Controls.Label
    Friend WithEvents releasesButton As System.Windows.Controls.Button
    Friend WithEvents goBackButton3 As System.Windows.Controls.Button
    Friend WithEvents backwardButton As System.Windows.Controls.Button
    Friend WithEvents forwardButton As System.Windows.Controls.Button
    Friend WithEvents exitButton5 As System.Windows.Controls.Button
    ''' <summary>
    ''' The distributor negotiation controls run from here to the end of the list. They are laid out
    ''' as independent fields, so keeping the offer, share and agreed-cut labels consistent is up to
    ''' the code that sets them.
    ''' </summary>
    Friend WithEvents distributorsCanvas As System.Windows.Controls.Canvas
    Friend WithEvents responseLabel As System.Windows.Controls.Label
    Friend WithEvents moveToMarketingButton As System.Windows.Controls.Button
    Friend WithEvents goBackButton4 As System.Windows.Controls.Button
    Friend WithEvents marketShareLabel As System.Windows.Controls.Label
    Friend WithEvents shareOfferButton As System.Windows.Controls.Button
    Friend WithEvents shareDemandLabel As System.Windows.Controls.Label
    ''' <summary>
    ''' The confirmed list and the available list are separate ListBox instances. Adding an item to
    ''' one does not remove it from the other.
    ''' </summary>
    Friend WithEvents confirmedDistributorsListBox As System.Windows.Controls.ListBox
    Friend WithEvents distributorsListBox As System.Windows.Controls.ListBox
    Friend WithEvents agreedCutLabel As System.Windows.Controls.Label

End Class
