Imports System.Windows.Threading, System.Windows.Media.Animation, MySql.Data.MySqlClient
Partial Public NotInheritable Class User_AlbumProduce : Inherits System.Windows.Controls.UserControl
    Friend WithEvents collabTop4Label As System.Windows.Controls.Label
    Friend WithEvents collabEuropeProgressBar As System.Windows.Controls.ProgressBar
    Friend WithEvents collabEuropeLabel As System.Windows.Controls.Label
    Friend WithEvents collabTop8Label As System.Windows.Controls.Label
    Friend WithEvents collabRecordingProgressBar As System.Windows.Controls.ProgressBar
    Friend WithEvents collabRecordingLabel As System.Windows.Controls.Label
    Friend WithEvents collabTop6Label As System.Windows.Controls.Label
    Friend WithEvents collabFeeLabel As System.Windows.Controls.Label
    Friend WithEvents collabUkProgressBar As System.Windows.Controls.ProgressBar
    Friend WithEvents collabUkLabel As System.Windows.Controls.Label
    Friend WithEvents collabAsiaProgressBar As System.Windows.Controls.ProgressBar
    Friend WithEvents collabAsiaLabel As System.Windows.Controls.Label
    ''' <summary>
    ''' Friend makes these fields reachable from any type in the same assembly. Renaming or removing
    ''' one can break code outside this class, not just the handlers in it.
    ''' </summary>
    Friend WithEvents label40 As System.Windows.Controls.Label
    Friend WithEvents collabAllowedLabel As System.Windows.Controls.Label
    Friend WithEvents label41 As System.Windows.Controls.Label
    Friend WithEvents collabGenreLabel As System.Windows.Controls.Label
    Friend WithEvents confirmCollabButton As System.Windows.Controls.Button
    Friend WithEvents label43 As System.Windows.Controls.Label
    Friend WithEvents backToSongTypesButton As System.Windows.Controls.Button
    Friend WithEvents label69 As System.Windows.Controls.Label
    Friend WithEvents collabSearchTextBox As System.Windows.Controls.TextBox
    Friend WithEvents collabSearchButton As System.Windows.Controls.Button
    ''' <summary>
    ''' remixCanvas, indProducersCanvas, confirmSongCanvas and finalCanvas are the screen's panels.
    ''' The fields declared after each canvas carry that panel's prefix.
    ''' </summary>
    Friend WithEvents remixCanvas As System.Windows.Controls.Canvas
    Friend WithEvents textBlock3 As System.Windows.Controls.TextBlock
    Friend WithEvents label44 As System.Windows.Controls.Label
    Friend WithEvents djAllowsLabel As System.Windows.Controls.Label
    Friend WithEvents djRemixConfirmButton As System.Windows.Controls.Button
    Friend WithEvents djNameLabel As System.Windows.Controls.Label
    Friend WithEvents djTop3Label As System.Windows.Controls.Label
    Friend WithEvents djTop4Label As System.Windows.Controls.Label
    Friend WithEvents djAbilityProgressBar As System.Windows.Controls.ProgressBar
    Friend WithEvents djAbilityLabel As System.Windows.Controls.Label
    Friend WithEvents djTop5Label As System.Windows.Controls.Label
    Friend WithEvents djRecordingProgressBar As System.Windows.Controls.ProgressBar
    Friend WithEvents djRecordingLabel As System.Windows.Controls.Label
    Friend WithEvents djTop7Label As System.Windows.Controls.Label
    Friend WithEvents djFeeLabel As System.Windows.Controls.Label
    ''' <summary>
    ''' Events from djListBox reach its handlers only while this field refers to that same list. A
    ''' list swapped in at runtime picks up the Handles methods, and the old one stops raising into
    ''' them.
    ''' </summary>
    Friend WithEvents djListBox As System.Windows.Controls.ListBox
    Friend WithEvents remixHighestButton As System.Windows.Controls.Button
    Friend WithEvents remixAbcButton As System.Windows.Controls.Button
    Friend WithEvents remixLowestButton As System.Windows.Controls.Button
    Friend WithEvents remixZyxButton As System.Windows.Controls.Button
    Friend WithEvents label73 As System.Windows.Controls.Label
    Friend WithEvents djSearchTextBox As System.Windows.Controls.TextBox
    Friend WithEvents djSearchButton As System.Windows.Controls.Button
    Friend WithEvents remixBackButton As System.Windows.Controls.Button
    Friend WithEvents indProducersCanvas As System.Windows.Controls.Canvas
    Friend WithEvents label45 As System.Windows.Controls.Label
    Friend WithEvents indProducerNameLabel As System.Windows.Controls.Label
    Friend WithEvents label47 As System.Windows.Controls.Label
    Friend WithEvents label48 As System.Windows.Controls.Label
    Friend WithEvents indProducerQualityLabel As System.Windows.Controls.Label
    Friend WithEvents label50 As System.Windows.Controls.Label
    Friend WithEvents label51 As System.Windows.Controls.Label
    Friend WithEvents label52 As System.Windows.Controls.Label
    Friend WithEvents indProducerCommercialLabel As System.Windows.Controls.Label
    Friend WithEvents indProducerMarketingLabel As System.Windows.Controls.Label
    Friend WithEvents indProducerFeeLabel As System.Windows.Controls.Label
    Friend WithEvents producerForwardButton As System.Windows.Controls.Button
    Friend WithEvents exitButton6 As System.Windows.Controls.Button
    Friend WithEvents confirmSongCanvas As System.Windows.Controls.Canvas
    Friend WithEvents textBlock6 As System.Windows.Controls.TextBlock
    Friend WithEvents label67 As System.Windows.Controls.Label
    Friend WithEvents label68 As System.Windows.Controls.Label
    Friend WithEvents label76 As System.Windows.Controls.Label
    Friend WithEvents songCommercialLabel As System.Windows.Controls.Label
    Friend WithEvents label80 As System.Windows.Controls.Label
    Friend WithEvents songMarketingLabel As System.Windows.Controls.Label
    Friend WithEvents label82 As System.Windows.Controls.Label
    Friend WithEvents songQualityLabel As System.Windows.Controls.Label
    Friend WithEvents confirmSongButton As System.Windows.Controls.Button
    Friend WithEvents songProducerLabel As System.Windows.Controls.Label
    Friend WithEvents songTypeLabel As System.Windows.Controls.Label
    Friend WithEvents label71 As System.Windows.Controls.Label
    Friend WithEvents finalCanvas As System.Windows.Controls.Canvas
    Friend WithEvents label53 As System.Windows.Controls.Label
    Friend WithEvents label54 As System.Windows.Controls.Label
    ''' <summary>
    ''' confirmProductionButton is declared as the last field, after finalCanvas and its two labels.
    ''' </summary>
    Friend WithEvents confirmProductionButton As System.Windows.Controls.Button

End Class
