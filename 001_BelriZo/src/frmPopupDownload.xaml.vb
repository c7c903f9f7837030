Imports System.Net
Imports System.ComponentModel
Imports System.Windows
Imports Ionic.Zip


Partial Public Class frmPopupDownload

    Dim wc As New WebClient


    Private Sub Win_Loaded(e As Object, s As RoutedEventArgs) Handles MyBase.Loaded


        AddHandler wc.DownloadFileCompleted, AddressOf wc_DownloadCompleted
        AddHandler wc.DownloadProgressChanged, AddressOf wc_DownloadProgressChanged

        Try

            If (ItemCatalog2.LastLevel = 1) Then
                Dim u As New Uri(ItemCatalog2.PendingText)
                wc.DownloadFileAsync(u, ItemCatalog2.PendingCaption + ItemCatalog2.LastSource)

            ElseIf (ItemCatalog2.LastLevel = 2) Then
                Dim u As New Uri(ItemCatalog2.LastTarget)
                wc.DownloadFileAsync(u, ItemCatalog2.LastLabel + ItemCatalog2.LastStatus)

            End If

            'Don't allow the user to use the Other windows until the DownLoad finished
            Owner.IsEnabled = False
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: " & ex.Message + " ** " + ex.ToString)
            MsgBox(ex.Message)
            Me.Close()
        Finally
        End Try

    End Sub


    ''' <summary>
    ''' Function to Extract Zip files
    ''' </summary>
    ''' <param name="pathToZipFile"></param>
    ''' <param name="pathToExtractTo"></param>
    Private Sub ExtractZip(ByVal pathToZipFile As String _
                                     , ByVal pathToExtractTo As String)
        Try
            Dim baseDir As String = If(String.IsNullOrEmpty(pathToExtractTo), _
                                       System.IO.Directory.GetCurrentDirectory(), _
                                       System.IO.Path.GetFullPath(pathToExtractTo))
            If Not baseDir.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString()) Then
                baseDir &= System.IO.Path.DirectorySeparatorChar
            End If
            Using zip As ZipFile = ZipFile.Read(pathToZipFile)
                For Each e As ZipEntry In zip
                    Dim target As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(baseDir, e.FileName))
                    If target.StartsWith(baseDir, System.StringComparison.OrdinalIgnoreCase) Then
                        e.Extract(pathToExtractTo, ExtractExistingFileAction.OverwriteSilently)
                    End If
                Next
            End Using
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: " & ex.Message + " ** " + ex.ToString)
            Throw
        Finally
        End Try
    End Sub


    Public Sub wc_DownloadCompleted(ByVal sender As Object _
                                        , ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
        Dim Path As String = String.Empty
        Try
            'Check if the Download has been completed , Otherwise it will show an error message
            If (e.Error Is Nothing) Then

                If (ItemCatalog2.LastLevel = 1) Then

                    If ItemCatalog2.PendingFlag = True Then
                        ExtractZip(ItemCatalog2.PendingCaption + ItemCatalog2.LastSource, ItemCatalog2.PendingCaption)
                        'if the user wants extract the files , so we will extract the files for him 
                        MsgBox(StringDecoder.GetString(1203313926))

                        Path = ItemCatalog2.PendingCaption + ItemCatalog2.LastSource

                        If (System.IO.File.Exists(Path)) Then
                            System.IO.File.Delete(Path) 'Delete ZIP File After Extraction.
                        End If

                        Owner.IsEnabled = True
                        Owner.Focus()
                        Me.Close()

                    Else
                        MsgBox(StringDecoder.GetString(1203313926))
                        Owner.IsEnabled = True
                        Owner.Focus()
                        Me.Close()   'else , the user don't want extract the files , so we close the window and Enalbe the Other window 
                    End If

                ElseIf (ItemCatalog2.LastLevel = 2) Then

                    If ItemCatalog2.PendingFlag = True Then
                        ExtractZip(ItemCatalog2.LastLabel + ItemCatalog2.LastStatus, ItemCatalog2.LastLabel)
                        'if the user wants extract the files , so we will extract the files for him 
                        MsgBox(StringDecoder.GetString(1203313926))

                        Path = ItemCatalog2.LastLabel + ItemCatalog2.LastStatus

                        If (System.IO.File.Exists(Path)) Then
                            System.IO.File.Delete(Path) 'Delete ZIP File After Extraction.
                        End If

                        Owner.IsEnabled = True
                        Owner.Focus()
                        Me.Close()
                    Else
                        MsgBox(StringDecoder.GetString(1203313926))
                        Owner.IsEnabled = True
                        Owner.Focus()
                        Me.Close()   'else , the user don't want extract the files , so we close the window and Enalbe the Other window 
                    End If
                Else
                    Owner.IsEnabled = True 'Enalbe the Other window 
                    Owner.Focus()
                    Me.Close() 'Close the Download Window 
                End If

            Else
                Dim str = e.Error.Message
                If e.Error.InnerException Is Nothing Then
                    MsgBox(str)
                    Owner.IsEnabled = True
                    Owner.Focus()
                    Me.Close()
                Else
                    MsgBox(str + StringDecoder.GetString(1203360914) + e.Error.InnerException.Message)
                    Owner.IsEnabled = True
                    Owner.Focus()
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: " & ex.Message + " ** " + ex.ToString)
            MsgBox(ex.Message)
            Owner.IsEnabled = True
            Owner.Focus()
            Me.Close()
        Finally
            Path = Nothing
        End Try
    End Sub

    Public Sub wc_DownloadProgressChanged(ByVal sender As Object _
                                              , ByVal e As DownloadProgressChangedEventArgs)
        Try
            'Show Porogress of Download 
            PProgress.Value = e.ProgressPercentage

        Catch ex As Exception
            ScoreHelpers.WriteErrorLog("Error: " & ex.Message + " ** " + ex.ToString)
        Finally
        End Try


    End Sub

End Class
