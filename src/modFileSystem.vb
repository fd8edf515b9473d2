Imports System.IO

Module modFileSystem
    Private Const EXT_IPJ As String = ".ipj"

    Public Function DirectoryExists(ByVal fdn As String) As Boolean
        Try
            Return Directory.Exists(fdn)
        Catch ex As Exception
        End Try
        Return False
    End Function

    Public Function FileExists(ByVal ffn As String) As Boolean
        Try : Return File.Exists(ffn)
        Catch ex As Exception : End Try
        Return False
    End Function

    Public Sub MiviRioAppendAllText(ByVal sText As String)
        Try
            File.AppendAllText(gffnMiviRio, sText, oTextEncoding)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the whole log with the header "MiviRio &lt;current time&gt;  cmd.exe &lt;sArg&gt;",
    ''' a blank line, then sText.
    ''' </summary>
    Public Sub MiviRioWriteAllText(ByVal sArg As String, ByVal sText As String)
        Dim sb As New System.Text.StringBuilder(BP_S1)
        sb.Append(Date.Now.ToString).Append(S2)
        sb.Append(CMD_EXE).Append(S1).Append(sArg)
        ' CR LF as in the listing itself, so the snapshot reader finds the blank line after the header.
        sb.Append(ControlChars.CrLf).Append(ControlChars.CrLf).Append(sText)
        Try
            File.WriteAllText(gffnMiviRio, sb.ToString, oTextEncoding)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns only immediate subfolders, and Nothing rather than an empty array when listing
    ''' fails.
    ''' </summary>
    Public Function ArraySubdirs(ByVal sTopDir As String) As String()
        Try
            Return Directory.GetDirectories(sTopDir, "*", SearchOption.TopDirectoryOnly)
        Catch ex As Exception

        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' A folder counts as a project when it holds an .ipj named after itself, e.g. C:\Work\Gear
    ''' needs C:\Work\Gear\Gear.ipj.
    ''' </summary>
    Public Function IsInventorProject(ByVal sPath As String) As Boolean
        If ObjectIsEmpty(sPath, "") Then Return False

        Dim sPrjFile As String = IO.Path.Combine(sPath, IO.Path.GetFileName(sPath) & EXT_IPJ)
        Return FileExists(sPrjFile)
    End Function
End Module
