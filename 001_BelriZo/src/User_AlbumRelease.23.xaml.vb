Imports System.Windows.Controls

Partial Public NotInheritable Class User_AlbumRelease
    Inherits UserControl

    Friend WithEvents day14Canvas As Canvas
    Friend WithEvents day14Label As Label
    Friend WithEvents select14Button As Button
    Friend WithEvents day15Canvas As Canvas
    Friend WithEvents day15Label As Label
    Friend WithEvents select15Button As Button
    Friend WithEvents day16Canvas As Canvas
    Friend WithEvents day16Label As Label
    Friend WithEvents select16Button As Button
    Friend WithEvents day17Canvas As Canvas
    Friend WithEvents day17Label As Label
    Friend WithEvents select17Button As Button
    Friend WithEvents day19Canvas As Canvas
    Friend WithEvents day19Label As Label
    Friend WithEvents select19Button As Button
    Friend WithEvents day20Canvas As Canvas
    Friend WithEvents day20Label As Label
    Friend WithEvents select20Button As Button
    Friend WithEvents day21Canvas As Canvas
    Friend WithEvents day21Label As Label
    Friend WithEvents select21Button As Button
    Friend WithEvents day22Canvas As Canvas
    Friend WithEvents day22Label As Label
    Friend WithEvents select22Button As Button
    Friend WithEvents day23Canvas As Canvas
    Friend WithEvents day23Label As Label
    Friend WithEvents select23Button As Button
    Friend WithEvents day25Canvas As Canvas
    Friend WithEvents day25Label As Label
    Friend WithEvents select25Button As Button
    Friend WithEvents day26Canvas As Canvas
    Friend WithEvents day26Label As Label
    Friend WithEvents select26Button As Button
    Friend WithEvents day27Canvas As Canvas
    Friend WithEvents day27Label As Label
    Friend WithEvents select27Button As Button
    Friend WithEvents day28Canvas As Canvas
    Friend WithEvents day28Label As Label
    Friend WithEvents select28Button As Button
    Friend WithEvents day29Canvas As Canvas
    Friend WithEvents day29Label As Label
    Friend WithEvents select29Button As Button
    Friend WithEvents usReleaseLabel As Label
    Friend WithEvents ukReleaseLabel As Label
    Friend WithEvents manufactureTimeUkLabel As Label
    Friend WithEvents releasesButton As Button
    Friend WithEvents goBack6Button As Button
    ''' <summary>
    ''' Backward and forward step the calendar between months.
    ''' </summary>
    Friend WithEvents backwardButton As Button
    Friend WithEvents forwardButton As Button
    Friend WithEvents exit4Button As Button
    Friend WithEvents finalCanvas As Canvas
    ''' <summary>
    ''' The confirm labels hold the summary the player checks before confirming: album name, studio,
    ''' US and UK release dates, artwork, and the manufacturing regions for the USA, UK, Europe and
    ''' Asia.
    ''' </summary>
    Friend WithEvents confirmNameLabel As Label
    Friend WithEvents confirmStudioLabel As Label
    Friend WithEvents confirmUsaReleaseLabel As Label
    Friend WithEvents confirmUkReleaseLabel As Label
    Friend WithEvents confirmArtworkLabel As Label
    Friend WithEvents confirmUsaManuLabel As Label
    Friend WithEvents confirmUkManuLabel As Label
    Friend WithEvents confirmEuropeManuLabel As Label
    Friend WithEvents confirmAsiaManuLabel As Label

End Class
