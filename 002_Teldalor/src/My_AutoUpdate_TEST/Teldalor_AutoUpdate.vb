Imports Teldalor
Imports System.Xml
Imports System.Net
Imports System.IO
Imports System.Runtime.InteropServices
Namespace Global.My_AutoUpdate_TEST

    Class Teldalor_AutoUpdate

        Private sProductName As String = ""
        Private sfile As String = "Teldalor_Update.xml"
        ''' <summary>
        ''' Base URL set by AutoUpdate and reused by LoadAutoUpdate_EXE, so AutoUpdate must run
        ''' first.
        ''' </summary>
        Private sRemoteUri As String = ""
        Public COMMAND As String = ""
        ''' <summary>
        ''' Created in AutoUpdate; LoadAutoUpdate_EXE uses this same instance, so it cannot be
        ''' called on its own.
        ''' </summary>
        Private myWebClient As System.Net.WebClient
        Private ListOfArgs As List(Of String)
        Private doc_Update As New XmlDocument

        ''' <summary>
        ''' Maps each child element name under the manifest root to its inner text; cleared at the
        ''' start of every AutoUpdate call.
        ''' </summary>
        Private HT As New Hashtable

        ''' <summary>
        ''' Return codes: -2 manifest download or parse failed, 0 manifest had no entries, 1
        ''' versions equal, 2 updater started, -1 updater could not start, -3 updater download
        ''' failed.
        ''' </summary>
        Public Function AutoUpdate(ByVal sRemotePath As String, ByVal sProductName As String) As Integer

            myWebClient = New System.Net.WebClient()

            sRemotePath = sRemotePath.ToLower()

            sRemotePath = sRemotePath.Replace("http://", "")


            sRemoteUri = "http://" + sRemotePath + "/" + sProductName + "/"

            Try

                HT.Clear()
                myWebClient.DownloadFile(sRemoteUri + sfile, Application.StartupPath + "/" + sfile)
                doc_Update.Load(Application.StartupPath + "/" + sfile)

                For Each n As XmlNode In doc_Update.DocumentElement.ChildNodes
                    ' Hashtable.Add throws on a repeated element name, so a manifest with
                    ' duplicate tags lands in the Catch and returns -2.
                    HT.Add(n.Name, n.InnerText)

                Next

            Catch ex As Exception
                MessageBox.Show("下載更新檔(Teldalor_Update.xml) 錯誤!!")
                Return -2
            End Try

            If HT.Count = 0 Then
                Return 0
            End If

            Dim sVer As String = HT.Item("Version").ToString()

            Dim sAppVer As String = Application.ProductVersion

            If sVer = sAppVer Then
                Return 1
            Else
                If LoadAutoUpdate_EXE() Then

                    Try
                        Dim procUpdate As System.Diagnostics.Process
                        procUpdate = System.Diagnostics.Process.Start(Application.StartupPath + "\Teldalor_AutoUpdate_EXE.exe")
                        procUpdate.PriorityBoostEnabled = True
                        Return 2
                    Catch err As Exception
                        MessageBox.Show(err.Message)

                        Return -1

                    End Try

                Else

                    Return -3

                End If
            End If

        End Function
        ''' <summary>
        ''' The existing updater is renamed to a time-suffixed backup, a fresh copy is downloaded,
        ''' and the backup is moved back if either step throws or deleted once both succeed.
        ''' </summary>
        Private Function LoadAutoUpdate_EXE() As Boolean

            If System.IO.File.Exists(Application.StartupPath + "\Teldalor_AutoUpdate_EXE.exe") Then


                Dim strBK As String = ""
                strBK = Application.StartupPath + "\Teldalor_AutoUpdate_EXE.exe_"
                ' Parts are not zero-padded, so 9:05:07 adds "957" and different moments can give
                ' the same suffix.
                strBK = strBK + DateTime.Now.Year.ToString() + DateTime.Now.Month.ToString() + DateTime.Now.Day.ToString()
                strBK = strBK + DateTime.Now.Hour.ToString() + DateTime.Now.Minute.ToString() + DateTime.Now.Second.ToString()

                Try
                    File.Move(Application.StartupPath + "\Teldalor_AutoUpdate_EXE.exe", strBK)
                    myWebClient.DownloadFile(sRemoteUri + "\Teldalor_AutoUpdate_EXE.exe", Application.StartupPath + "\Teldalor_AutoUpdate_EXE.exe")
                Catch
                    If File.Exists(strBK) Then File.Move(strBK, Application.StartupPath + "\Teldalor_AutoUpdate_EXE.exe")
                    MessageBox.Show("AutoUpdate 程式下載失敗")
                    Return False
                End Try

                File.Delete(strBK)
            Else
                Try
                    myWebClient.DownloadFile(sRemoteUri + "\Teldalor_AutoUpdate_EXE.exe", Application.StartupPath + "\Teldalor_AutoUpdate_EXE.exe")
                Catch
                    MessageBox.Show("AutoUpdate 程式下載失敗")
                    Return False
                End Try

            End If
            Return True

        End Function

        ''' <summary>
        ''' Appends each element of temp, in order, to the list passed in and returns that same
        ''' list, so the caller's list is changed in place.
        ''' </summary>
        Private Function CoverStringTOList(ByVal temp As String(), ByVal TempList As List(Of String)) As List(Of String)

            Dim i As Integer

            For i = 0 To temp.Length - 1
                TempList.Add(temp(i))
            Next

            Return TempList

        End Function

    End Class

End Namespace
