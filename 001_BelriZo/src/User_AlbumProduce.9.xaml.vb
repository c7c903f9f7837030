Imports System.Windows.Controls
Imports System.Windows.Markup

Partial Public NotInheritable Class User_AlbumProduce
    Inherits UserControl
    Implements IComponentConnector

    Friend WithEvents SongSelectionCanvas As System.Windows.Controls.Canvas
    Friend WithEvents SecondLabel As System.Windows.Controls.Label
    Friend WithEvents ThirdLabel As System.Windows.Controls.Label
    Friend WithEvents SelectProducerButton As System.Windows.Controls.Button
    ''' <summary>
    ''' GoBackButton2 and BackFromProducerButton are likewise separate controls, each needing its
    ''' own handler.
    ''' </summary>
    Friend WithEvents GoBackButton2 As System.Windows.Controls.Button
    Friend WithEvents Label7 As System.Windows.Controls.Label
    Friend WithEvents TotalSongsLabel As System.Windows.Controls.Label
    ''' <summary>
    ''' ExitButton, ExitButton2 and ExitButton3 are separate elements, so a handler bound to one
    ''' does not cover the others. Each must be listed on its own.
    ''' </summary>
    Friend WithEvents ExitButton2 As System.Windows.Controls.Button
    Friend WithEvents UnproducedCanvas As System.Windows.Controls.Canvas
    Friend WithEvents WrittenSongsListBox As System.Windows.Controls.ListBox
    Friend WithEvents Label4 As System.Windows.Controls.Label
    Friend WithEvents WrittenSelectButton As System.Windows.Controls.Button
    Friend WithEvents WrittenDeselectButton As System.Windows.Controls.Button
    Friend WithEvents Label20 As System.Windows.Controls.Label
    Friend WithEvents Label21 As System.Windows.Controls.Label
    Friend WithEvents Label22 As System.Windows.Controls.Label
    Friend WithEvents Label23 As System.Windows.Controls.Label
    Friend WithEvents SelWrittenTitleLabel As System.Windows.Controls.Label
    Friend WithEvents SelWrittenQualityLabel As System.Windows.Controls.Label
    Friend WithEvents SelWrittenCommercialLabel As System.Windows.Controls.Label
    Friend WithEvents SelWrittenMarketingLabel As System.Windows.Controls.Label
    Friend WithEvents Label28 As System.Windows.Controls.Label
    Friend WithEvents MoveAllUnproducedButton As System.Windows.Controls.Button
    Friend WithEvents ProducedSongsCanvas As System.Windows.Controls.Canvas
    Friend WithEvents ProducedSongsListBox As System.Windows.Controls.ListBox
    Friend WithEvents AvailableSongsLabel As System.Windows.Controls.Label
    Friend WithEvents ProducedSelectButton As System.Windows.Controls.Button
    Friend WithEvents ProducedDeselectButton As System.Windows.Controls.Button
    Friend WithEvents Label8 As System.Windows.Controls.Label
    Friend WithEvents Label9 As System.Windows.Controls.Label
    Friend WithEvents Label10 As System.Windows.Controls.Label
    Friend WithEvents Label11 As System.Windows.Controls.Label
    Friend WithEvents SelProducedTitleLabel As System.Windows.Controls.Label
    Friend WithEvents SelProducedQualityLabel As System.Windows.Controls.Label
    Friend WithEvents SelProducedCommercialLabel As System.Windows.Controls.Label
    Friend WithEvents SelProducedMarketingLabel As System.Windows.Controls.Label
    Friend WithEvents Label16 As System.Windows.Controls.Label
    Friend WithEvents SelProducedCollaborationLabel As System.Windows.Controls.Label
    Friend WithEvents Label18 As System.Windows.Controls.Label
    Friend WithEvents SelProducedRemixLabel As System.Windows.Controls.Label
    Friend WithEvents MoveAllProducedButton As System.Windows.Controls.Button
    Friend WithEvents Label66 As System.Windows.Controls.Label
    Friend WithEvents SelProducedSingleLabel As System.Windows.Controls.Label
    Friend WithEvents Label70 As System.Windows.Controls.Label
    Friend WithEvents Label72 As System.Windows.Controls.Label
    Friend WithEvents SelProducedBSideLabel As System.Windows.Controls.Label
    Friend WithEvents ProducedSongsButton As System.Windows.Controls.Button
    Friend WithEvents WrittenSongsButton As System.Windows.Controls.Button
    Friend WithEvents SelectedSongsListBox As System.Windows.Controls.ListBox
    Friend WithEvents Label6 As System.Windows.Controls.Label
    Friend WithEvents WrittenRemoveAllButton As System.Windows.Controls.Button
    Friend WithEvents ProducerCanvas As System.Windows.Controls.Canvas
    Friend WithEvents Label14 As System.Windows.Controls.Label
    Friend WithEvents Label15 As System.Windows.Controls.Label
    Friend WithEvents Label12 As System.Windows.Controls.Label
    Friend WithEvents ProducersNameLabel As System.Windows.Controls.Label
    Friend WithEvents Label17 As System.Windows.Controls.Label
    Friend WithEvents Label13 As System.Windows.Controls.Label
    Friend WithEvents ProducersQualityLabel As System.Windows.Controls.Label
    Friend WithEvents Label19 As System.Windows.Controls.Label
    Friend WithEvents Label24 As System.Windows.Controls.Label
    Friend WithEvents Label25 As System.Windows.Controls.Label
    Friend WithEvents ProducersCommercialLabel As System.Windows.Controls.Label
    Friend WithEvents ProducersMarketingLabel As System.Windows.Controls.Label
    Friend WithEvents ProducersFeeLabel As System.Windows.Controls.Label
    Friend WithEvents Label26 As System.Windows.Controls.Label
    Friend WithEvents ProducersRoyaltyLabel As System.Windows.Controls.Label
    Friend WithEvents ProgressToStudioButton As System.Windows.Controls.Button
    Friend WithEvents BackFromProducerButton As System.Windows.Controls.Button
    Friend WithEvents Label27 As System.Windows.Controls.Label
    Friend WithEvents ProducersPlatinumLabel As System.Windows.Controls.Label
    Friend WithEvents Label133 As System.Windows.Controls.Label
    Friend WithEvents ProducersGoldLabel As System.Windows.Controls.Label
    Friend WithEvents ExitButton3 As System.Windows.Controls.Button
    ''' <summary>
    ''' Friend scope lets any code in the assembly reach these controls, so changing their type or
    ''' name can break callers outside this class.
    ''' </summary>
    Friend WithEvents StudioCanvas As System.Windows.Controls.Canvas
    Friend WithEvents Label29 As System.Windows.Controls.Label
End Class
