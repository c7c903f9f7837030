Imports System.Windows.Controls

Partial Public NotInheritable Class User_AlbumRelease
    Inherits System.Windows.Controls.UserControl

    Friend WithEvents distPhyBackButton As Button
    ''' <summary>
    ''' The four distribution rows use the same field pattern: a combo box, then capacity,
    ''' single-cost and total labels. The digit suffix (1 to 4) ties a row's fields together, so
    ''' keep it matching across a row when adding or renaming.
    ''' </summary>
    Friend WithEvents distCombo1 As ComboBox
    Friend WithEvents distCapacity1Label As Label
    Friend WithEvents distSingleCost1Label As Label
    Friend WithEvents distTotal1Label As Label
    Friend WithEvents distCombo2 As ComboBox
    Friend WithEvents distCapacity2Label As Label
    Friend WithEvents distSingleCost2Label As Label
    Friend WithEvents distTotal2Label As Label
    Friend WithEvents distCombo3 As ComboBox
    Friend WithEvents distCapacity3Label As Label
    Friend WithEvents distSingleCost3Label As Label
    Friend WithEvents distTotal3Label As Label
    Friend WithEvents distCombo4 As ComboBox
    Friend WithEvents distCapacity4Label As Label
    Friend WithEvents distSingleCost4Label As Label
    Friend WithEvents distTotal4Label As Label
    Friend WithEvents distCostLabel As Label
    Friend WithEvents exit9Button As Button
    Friend WithEvents firstCanvas As Canvas
    Friend WithEvents albumNameLabel As Label
    Friend WithEvents albumStudioLabel As Label
    Friend WithEvents firstGoBackButton As Button
    Friend WithEvents firstProgressButton As Button
    Friend WithEvents songListBox As ListBox
    Friend WithEvents albumSongNameLabel As Label
    Friend WithEvents albumSongGenreLabel As Label
    Friend WithEvents albumSongProducerLabel As Label
    Friend WithEvents albumSongQualityLabel As Label
    Friend WithEvents albumSongCommercialLabel As Label
    Friend WithEvents albumSongMarketingLabel As Label
    Friend WithEvents albumExecProdLabel As Label
    Friend WithEvents albumGenreLabel As Label
    Friend WithEvents albumSongRemixLabel As Label
    Friend WithEvents albumSongCollabLabel As Label
    Friend WithEvents exit1Button As Button
    Friend WithEvents playlistOrderCanvas As Canvas
    Friend WithEvents playlistOrderButton As Button
    Friend WithEvents backPlaylistButton As Button
    Friend WithEvents closePlaylistButton As Button

End Class
