<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class User_AlbumProduce
    Inherits System.Windows.Controls.UserControl
    Implements System.Windows.Markup.IComponentConnector

#Region "Declarations"

    ''' <summary>
    ''' Fields declared with Dim at class level are Private to this control. Until assigned they
    ''' hold the type defaults: 0 for Integer and Long, False for Boolean, Nothing for String.
    ''' </summary>
    Dim _albumId As Long

    Dim _canContinue As Boolean

    Dim _searchText As String

    ''' <summary>
    ''' Step is a VB keyword, so the field name must be bracketed wherever it stands alone. Me.Step
    ''' also reaches it. Both names on this line are Integer.
    ''' </summary>
    Dim _currentIndex As Integer

    Dim _currentKey As String
    ''' <summary>
    ''' Both Booleans start False.
    ''' </summary>
    Dim _isEditMode, _hasChanges As Boolean

#End Region

    ''' <summary>
    ''' WithEvents fields stay Nothing until InitializeComponent runs and
    ''' IComponentConnector.Connect assigns them, so no handler or method may touch them before
    ''' that. Because they are WithEvents, a Handles clause on a method binds to whatever control
    ''' the field currently holds. Assigning a different control to the field moves those handlers
    ''' to the new control. Friend makes every control below reachable from anywhere in the
    ''' assembly, not only from this class.
    ''' </summary>
    Friend WithEvents _c1stCanvas As System.Windows.Controls.Canvas
    Friend WithEvents _emailSubjectLabel As System.Windows.Controls.Label
    Friend WithEvents _firstLabel As System.Windows.Controls.Label
    Friend WithEvents _makeSongSelectionButton As System.Windows.Controls.Button
    Friend WithEvents _goBackButton As System.Windows.Controls.Button
    Friend WithEvents _firstTextBlock As System.Windows.Controls.TextBlock
    Friend WithEvents _secondTextBlock As System.Windows.Controls.TextBlock
    Friend WithEvents _exitButton As System.Windows.Controls.Button
    Friend WithEvents _songSelectionCanvas As System.Windows.Controls.Canvas
    Friend WithEvents _secondLabel As System.Windows.Controls.Label
    Friend WithEvents _thirdLabel As System.Windows.Controls.Label
    Friend WithEvents _selectProducerButton As System.Windows.Controls.Button
    Friend WithEvents _goBackButton2 As System.Windows.Controls.Button
    Friend WithEvents _label7 As System.Windows.Controls.Label
    Friend WithEvents _totalSongsLabel As System.Windows.Controls.Label
    Friend WithEvents _exitButton2 As System.Windows.Controls.Button
    Friend WithEvents _unproducedCanvas As System.Windows.Controls.Canvas
    Friend WithEvents _writtenSongsListBox As System.Windows.Controls.ListBox
    Friend WithEvents _label4 As System.Windows.Controls.Label
    Friend WithEvents _writtenSelectButton As System.Windows.Controls.Button
    Friend WithEvents _writtenDeselectButton As System.Windows.Controls.Button
    Friend WithEvents _label20 As System.Windows.Controls.Label
    Friend WithEvents _label21 As System.Windows.Controls.Label
    Friend WithEvents _label22 As System.Windows.Controls.Label
    Friend WithEvents _label23 As System.Windows.Controls.Label
    Friend WithEvents _selWrittenTitleLabel As System.Windows.Controls.Label
    Friend WithEvents _selWrittenQualityLabel As System.Windows.Controls.Label
    Friend WithEvents _selWrittenCommercialLabel As System.Windows.Controls.Label
    Friend WithEvents _selWrittenMarketingLabel As System.Windows.Controls.Label
    Friend WithEvents _label28 As System.Windows.Controls.Label
    Friend WithEvents _moveAllUnproducedButton As System.Windows.Controls.Button
    Friend WithEvents _producedSongsCanvas As System.Windows.Controls.Canvas
    Friend WithEvents _producedSongsListBox As System.Windows.Controls.ListBox
    Friend WithEvents _availableSongsLabel As System.Windows.Controls.Label
    Friend WithEvents _producedSelectButton As System.Windows.Controls.Button
    Friend WithEvents _producedDeselectButton As System.Windows.Controls.Button
    Friend WithEvents _label8 As System.Windows.Controls.Label
    Friend WithEvents _label9 As System.Windows.Controls.Label
    Friend WithEvents _label10 As System.Windows.Controls.Label
    Friend WithEvents _label11 As System.Windows.Controls.Label
    Friend WithEvents _selProducedTitleLabel As System.Windows.Controls.Label
    Friend WithEvents _selProducedQualityLabel As System.Windows.Controls.Label
    Friend WithEvents _selProducedCommercialLabel As System.Windows.Controls.Label
    Friend WithEvents _selProducedMarketingLabel As System.Windows.Controls.Label
    Friend WithEvents _label16 As System.Windows.Controls.Label
    Friend WithEvents _selProducedCollaborationLabel As System.Windows.Controls.Label
    Friend WithEvents _label18 As System.Windows.Controls.Label
    Friend WithEvents _selProducedRemixLabel As System.Windows.Controls.Label
    Friend WithEvents _moveAllProducedButton As System.Windows.Controls.Button
    Friend WithEvents _label66 As System.Windows.Controls.Label
    Friend WithEvents _selProducedSingleLabel As System.Windows.Controls.Label
    Friend WithEvents _label70 As System.Windows.Controls.Label
    Friend WithEvents _label72 As System.Windows.Controls.Label
    Friend WithEvents _selProducedBSideLabel As System.Windows.Controls.Label
    Friend WithEvents _producedSongsButton As System.Windows.Controls.Button
    Friend WithEvents _writtenSongsButton As System.Windows.Controls.Button
    Friend WithEvents _selectedSongsListBox As System.Windows.Controls.ListBox
    Friend WithEvents _label6 As System.Windows.Controls.Label
    Friend WithEvents _writtenRemoveAllButton As System.Windows.Controls.Button
    Friend WithEvents _producerCanvas As System.Windows.Controls.Canvas
    Friend WithEvents _label14 As System.Windows.Controls.Label
    Friend WithEvents _label15 As System.Windows.Controls.Label
    Friend WithEvents _label12 As System.Windows.Controls.Label
    Friend WithEvents _producersNameLabel As System.Windows.Controls.Label
    Friend WithEvents _label17 As System.Windows.Controls.Label
    Friend WithEvents _label13 As System.Windows.Controls.Label
    Friend WithEvents _producersQualityLabel As System.Windows.Controls.Label
    Friend WithEvents _label19 As System.Windows.Controls.Label
    Friend WithEvents _label24 As System.Windows.Controls.Label
    Friend WithEvents _label25 As System.Windows.Controls.Label
    Friend WithEvents _producersCommercialLabel As System.Windows.Controls.Label
    Friend WithEvents _producersMarketingLabel As System.Windows.Controls.Label
    Friend WithEvents _producersFeeLabel As System.Windows.Controls.Label
    Friend WithEvents _label26 As System.Windows.Controls.Label
    Friend WithEvents _producersRoyaltyLabel As System.Windows.Controls.Label
    Friend WithEvents _progressToStudioButton As System.Windows.Controls.Button
    Friend WithEvents _backFromProducerButton As System.Windows.Controls.Button
    Friend WithEvents _label27 As System.Windows.Controls.Label
    Friend WithEvents _producersPlatinumLabel As System.Windows.Controls.Label
    Friend WithEvents _label133 As System.Windows.Controls.Label
    Friend WithEvents _producersGoldLabel As System.Windows.Controls.Label
    Friend WithEvents _exitButton3 As System.Windows.Controls.Button
    Friend WithEvents _studioCanvas As System.Windows.Controls.Canvas
    Friend WithEvents _label29 As System.Windows.Controls.Label
    Friend WithEvents _label30 As System.Windows.Controls.Label
    Friend WithEvents _label31 As System.Windows.Controls.Label
    Friend WithEvents _studioNameLabel As System.Windows.Controls.Label
    Friend WithEvents _label32 As System.Windows.Controls.Label
    Friend WithEvents _studioContinentLabel As System.Windows.Controls.Label
    Friend WithEvents _label33 As System.Windows.Controls.Label
    Friend WithEvents _studioCountryLabel As System.Windows.Controls.Label
    Friend WithEvents _label34 As System.Windows.Controls.Label
    Friend WithEvents _studioQualityLabel As System.Windows.Controls.Label
    Friend WithEvents _label35 As System.Windows.Controls.Label
    Friend WithEvents _studioFeeLabel As System.Windows.Controls.Label
    Friend WithEvents _label36 As System.Windows.Controls.Label
    Friend WithEvents _studioOwnerLabel As System.Windows.Controls.Label
    Friend WithEvents _studioBookedLabel As System.Windows.Controls.Label
    Friend WithEvents _progressToFinalButton As System.Windows.Controls.Button
    Friend WithEvents _backFromStudioButton As System.Windows.Controls.Button
    Friend WithEvents _exitButton4 As System.Windows.Controls.Button
    Friend WithEvents _studioLabelPickCanvas As System.Windows.Controls.Canvas
    Friend WithEvents _label62 As System.Windows.Controls.Label
    Friend WithEvents _label63 As System.Windows.Controls.Label
    Friend WithEvents _label64 As System.Windows.Controls.Label
    Friend WithEvents _labelStudioNameLabel As System.Windows.Controls.Label
    Friend WithEvents _label130 As System.Windows.Controls.Label
    Friend WithEvents _labelStudioContinentLabel As System.Windows.Controls.Label
    Friend WithEvents _label134 As System.Windows.Controls.Label
    Friend WithEvents _labelStudioCountryLabel As System.Windows.Controls.Label
    Friend WithEvents _label136 As System.Windows.Controls.Label
    Friend WithEvents _labelStudioQualityLabel As System.Windows.Controls.Label
    Friend WithEvents _label138 As System.Windows.Controls.Label
    Friend WithEvents _labelStudioFeeLabel As System.Windows.Controls.Label
    Friend WithEvents _label140 As System.Windows.Controls.Label
    Friend WithEvents _labelStudioOwnerLabel As System.Windows.Controls.Label
    Friend WithEvents _label142 As System.Windows.Controls.Label
    Friend WithEvents _labelStudioNextButton As System.Windows.Controls.Button
    Friend WithEvents _goBackLabelStudioButton As System.Windows.Controls.Button
    Friend WithEvents _textBlock4 As System.Windows.Controls.TextBlock
    Friend WithEvents _studioListBox As System.Windows.Controls.ListBox
    Friend WithEvents _confirmStudioButton As System.Windows.Controls.Button
    Friend WithEvents _label143 As System.Windows.Controls.Label
    Friend WithEvents _naCheckBox As System.Windows.Controls.CheckBox
    Friend WithEvents _ukCheckBox As System.Windows.Controls.CheckBox
    Friend WithEvents _europeCheckBox As System.Windows.Controls.CheckBox
    Friend WithEvents _asiaCheckBox As System.Windows.Controls.CheckBox
    Friend WithEvents _exitButton5 As System.Windows.Controls.Button
    Friend WithEvents _songTypeCanvas As System.Windows.Controls.Canvas
    Friend WithEvents _label37 As System.Windows.Controls.Label
    Friend WithEvents _label38 As System.Windows.Controls.Label
    Friend WithEvents _label39 As System.Windows.Controls.Label
    Friend WithEvents _buttonsCanvas As System.Windows.Controls.Canvas
    Friend WithEvents _normalButton As System.Windows.Controls.Button
    Friend WithEvents _collaborationButton As System.Windows.Controls.Button
    Friend WithEvents _djRemixButton As System.Windows.Controls.Button
    Friend WithEvents _singleInfoText1 As System.Windows.Controls.TextBlock
    Friend WithEvents _singleInfoText2 As System.Windows.Controls.TextBlock
    Friend WithEvents _singleInfoText3 As System.Windows.Controls.TextBlock
    Friend WithEvents _label46 As System.Windows.Controls.Label
    Friend WithEvents _totalSongsLeftLabel As System.Windows.Controls.Label
    Friend WithEvents _label49 As System.Windows.Controls.Label
    Friend WithEvents _theSongLabel As System.Windows.Controls.Label
    Friend WithEvents _collaborationCanvas As System.Windows.Controls.Canvas
    Friend WithEvents _collabInfoText As System.Windows.Controls.TextBlock
    Friend WithEvents _collabsListBox As System.Windows.Controls.ListBox
    Friend WithEvents _collabHighestButton As System.Windows.Controls.Button
    Friend WithEvents _collabAbcButton As System.Windows.Controls.Button
    Friend WithEvents _collabCheapestButton As System.Windows.Controls.Button
    Friend WithEvents _collabZyxButton As System.Windows.Controls.Button
    Friend WithEvents _collabNameLabel As System.Windows.Controls.Label
    Friend WithEvents _collabTop2Label As System.Windows.Controls.Label
    Friend WithEvents _collabTop3Label As System.Windows.Controls.Label
    Friend WithEvents _collabNaProgressBar As System.Windows.Controls.ProgressBar
    Friend WithEvents _collabNaLabel As System.Windows.Controls.Label
    Friend WithEvents _collabTop5Label As System.Windows.Controls.Label
    Friend WithEvents _collabTop7Label As System.Windows.Controls.Label
    Friend WithEvents _collabTop4Label As System.Windows.Controls.Label
    Friend WithEvents _collabEuropeProgressBar As System.Windows.Controls.ProgressBar
    Friend WithEvents _collabEuropeLabel As System.Windows.Controls.Label
    Friend WithEvents _collabTop8Label As System.Windows.Controls.Label
    Friend WithEvents _collabRecordingProgressBar As System.Windows.Controls.ProgressBar
    Friend WithEvents _collabRecordingLabel As System.Windows.Controls.Label
    Friend WithEvents _collabTop6Label As System.Windows.Controls.Label
    Friend WithEvents _collabFeeLabel As System.Windows.Controls.Label
    Friend WithEvents _collabUkProgressBar As System.Windows.Controls.ProgressBar
    Friend WithEvents _collabUkLabel As System.Windows.Controls.Label
    Friend WithEvents _collabAsiaProgressBar As System.Windows.Controls.ProgressBar
    Friend WithEvents _collabAsiaLabel As System.Windows.Controls.Label
    Friend WithEvents _label40 As System.Windows.Controls.Label
    Friend WithEvents _collabAllowedLabel As System.Windows.Controls.Label
    Friend WithEvents _label41 As System.Windows.Controls.Label
    Friend WithEvents _collabGenreLabel As System.Windows.Controls.Label
    Friend WithEvents _confirmCollabButton As System.Windows.Controls.Button
    Friend WithEvents _label43 As System.Windows.Controls.Label
    Friend WithEvents _backToSongTypesButton As System.Windows.Controls.Button
    Friend WithEvents _label69 As System.Windows.Controls.Label
    Friend WithEvents _collabSearchTextBox As System.Windows.Controls.TextBox
    Friend WithEvents _collabSearchButton As System.Windows.Controls.Button
    Friend WithEvents _remixCanvas As System.Windows.Controls.Canvas
    Friend WithEvents _textBlock3 As System.Windows.Controls.TextBlock
    Friend WithEvents _label44 As System.Windows.Controls.Label
    Friend WithEvents _djAllowsLabel As System.Windows.Controls.Label
    Friend WithEvents _djRemixConfirmButton As System.Windows.Controls.Button
    Friend WithEvents _djNameLabel As System.Windows.Controls.Label
    Friend WithEvents _djTop3Label As System.Windows.Controls.Label
    Friend WithEvents _djTop4Label As System.Windows.Controls.Label
    Friend WithEvents _djAbilityProgressBar As System.Windows.Controls.ProgressBar
    Friend WithEvents _djAbilityLabel As System.Windows.Controls.Label
    Friend WithEvents _djTop5Label As System.Windows.Controls.Label
    Friend WithEvents _djRecordingProgressBar As System.Windows.Controls.ProgressBar
    Friend WithEvents _djRecordingLabel As System.Windows.Controls.Label
    Friend WithEvents _djTop7Label As System.Windows.Controls.Label
    Friend WithEvents _djFeeLabel As System.Windows.Controls.Label
    Friend WithEvents _djListBox As System.Windows.Controls.ListBox
    Friend WithEvents _remixHighestButton As System.Windows.Controls.Button
    Friend WithEvents _remixAbcButton As System.Windows.Controls.Button
    Friend WithEvents _remixLowestButton As System.Windows.Controls.Button
    Friend WithEvents _remixZyxButton As System.Windows.Controls.Button
    Friend WithEvents _label73 As System.Windows.Controls.Label
    Friend WithEvents _djSearchTextBox As System.Windows.Controls.TextBox
    Friend WithEvents _djSearchButton As System.Windows.Controls.Button
    Friend WithEvents _remixBackButton As System.Windows.Controls.Button
    Friend WithEvents _indProducersCanvas As System.Windows.Controls.Canvas
    Friend WithEvents _label45 As System.Windows.Controls.Label
    Friend WithEvents _indProducerNameLabel As System.Windows.Controls.Label
    Friend WithEvents _label47 As System.Windows.Controls.Label
    Friend WithEvents _label48 As System.Windows.Controls.Label
    Friend WithEvents _indProducerQualityLabel As System.Windows.Controls.Label
    Friend WithEvents _label50 As System.Windows.Controls.Label
    Friend WithEvents _label51 As System.Windows.Controls.Label
    Friend WithEvents _label52 As System.Windows.Controls.Label
    Friend WithEvents _indProducerCommercialLabel As System.Windows.Controls.Label
    Friend WithEvents _indProducerMarketingLabel As System.Windows.Controls.Label
    Friend WithEvents _indProducerFeeLabel As System.Windows.Controls.Label
    Friend WithEvents _producerForwardButton As System.Windows.Controls.Button
    Friend WithEvents _exitButton6 As System.Windows.Controls.Button
    Friend WithEvents _confirmSongCanvas As System.Windows.Controls.Canvas
    Friend WithEvents _textBlock6 As System.Windows.Controls.TextBlock
    Friend WithEvents _songTitleLabel As System.Windows.Controls.Label
    Friend WithEvents _label67 As System.Windows.Controls.Label
    Friend WithEvents _label68 As System.Windows.Controls.Label
    Friend WithEvents _label76 As System.Windows.Controls.Label
    Friend WithEvents _songCommercialLabel As System.Windows.Controls.Label
    Friend WithEvents _label80 As System.Windows.Controls.Label
    Friend WithEvents _songMarketingLabel As System.Windows.Controls.Label
    Friend WithEvents _label82 As System.Windows.Controls.Label
    Friend WithEvents _songQualityLabel As System.Windows.Controls.Label
    Friend WithEvents _confirmSongButton As System.Windows.Controls.Button
    Friend WithEvents _songProducerLabel As System.Windows.Controls.Label
    Friend WithEvents _songTypeLabel As System.Windows.Controls.Label
    Friend WithEvents _label71 As System.Windows.Controls.Label
    Friend WithEvents _finalCanvas As System.Windows.Controls.Canvas
    Friend WithEvents _label53 As System.Windows.Controls.Label
    Friend WithEvents _label54 As System.Windows.Controls.Label
    Friend WithEvents _confirmProductionButton As System.Windows.Controls.Button
    Friend WithEvents _confirmNoteText As System.Windows.Controls.TextBlock
    Friend WithEvents _confirmTimeCaption As System.Windows.Controls.Label
    Friend WithEvents _confirmTimeLabel As System.Windows.Controls.Label
    Friend WithEvents _confirmProducerCaption As System.Windows.Controls.Label
    Friend WithEvents _confirmProducerLabel As System.Windows.Controls.Label
    Friend WithEvents _confirmStudioCaption As System.Windows.Controls.Label
    Friend WithEvents _confirmStudioLabel As System.Windows.Controls.Label
    Friend WithEvents _confirmCostCaption As System.Windows.Controls.Label
    Friend WithEvents _confirmCostLabel As System.Windows.Controls.Label
    Friend WithEvents _confirmArtistCostCaption As System.Windows.Controls.Label
    Friend WithEvents _confirmArtistCostLabel As System.Windows.Controls.Label
    Friend WithEvents _confirmPromptText As System.Windows.Controls.TextBlock
    Friend WithEvents _albumTitleCaption As System.Windows.Controls.Label
    Friend WithEvents _albumTitleBox As System.Windows.Controls.TextBox
    Friend WithEvents _genreCaption As System.Windows.Controls.Label
    Friend WithEvents _genreComboBox As System.Windows.Controls.ComboBox
    Friend WithEvents _genreHintLabel As System.Windows.Controls.Label
    Friend WithEvents _exitButton7 As System.Windows.Controls.Button
    Friend WithEvents _labelPickProducerCanvas As System.Windows.Controls.Canvas
    Friend WithEvents _label42 As System.Windows.Controls.Label
    Friend WithEvents _label74 As System.Windows.Controls.Label
    Friend WithEvents _label75 As System.Windows.Controls.Label
    Friend WithEvents _labelPickProducerBackButton As System.Windows.Controls.Button
    Friend WithEvents _producerPickTitleText As System.Windows.Controls.TextBlock
    Friend WithEvents _producersListBox As System.Windows.Controls.ListBox
    Friend WithEvents _confirmProducerButton As System.Windows.Controls.Button
    Friend WithEvents _label77 As System.Windows.Controls.Label
    Friend WithEvents _producerNACheckBox As System.Windows.Controls.CheckBox
    Friend WithEvents _producerUKCheckBox As System.Windows.Controls.CheckBox
    Friend WithEvents _producerEuropeCheckBox As System.Windows.Controls.CheckBox
    Friend WithEvents _producerAsiaCheckBox As System.Windows.Controls.CheckBox
    Friend WithEvents _labelPickProducerExitButton As System.Windows.Controls.Button
    Friend WithEvents _label78 As System.Windows.Controls.Label
    Friend WithEvents _producerNameLabel As System.Windows.Controls.Label
    Friend WithEvents _label79 As System.Windows.Controls.Label
    Friend WithEvents _producerQualityLabel As System.Windows.Controls.Label
    Friend WithEvents _label81 As System.Windows.Controls.Label
    Friend WithEvents _label83 As System.Windows.Controls.Label
    Friend WithEvents _label84 As System.Windows.Controls.Label
    Friend WithEvents _producerCommercialLabel As System.Windows.Controls.Label
    Friend WithEvents _producerMarketingLabel As System.Windows.Controls.Label
    Friend WithEvents _producerFeeLabel As System.Windows.Controls.Label
    Friend WithEvents _label85 As System.Windows.Controls.Label
    Friend WithEvents _producerRoyaltyLabel As System.Windows.Controls.Label
    Friend WithEvents _label86 As System.Windows.Controls.Label
    Friend WithEvents _producerPlatLabel As System.Windows.Controls.Label
    Friend WithEvents _label87 As System.Windows.Controls.Label
    Friend WithEvents _producerGoldLabel As System.Windows.Controls.Label
    Friend WithEvents _producerUseArtistButton As System.Windows.Controls.Button

    Private _isInitialized As Boolean

End Class
