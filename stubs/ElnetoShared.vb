' Stand-in for the engine's shared library ElnetoShared: the host's title, its message box and log,
' and a folder listing. Only what CEliminateDuplicates uses.
Namespace ElnetoShared
    Public Module CYSUtil
        ''' <summary>The title of the program hosting the module (its application domain's); settings are stored under it.</summary>
        Public Function YSUtil_GetAppTitle() As String
            Return IO.Path.GetFileNameWithoutExtension(AppDomain.CurrentDomain.FriendlyName)
        End Function

        ''' <summary>There is no window here: the box goes to standard error and is answered OK at once.</summary>
        Public Function YSUtil_MsgBox(ByVal prompt As String, ByVal buttons As MsgBoxStyle, ByVal title As String) As MsgBoxResult
            Console.Error.WriteLine(title & ": " & prompt)
            Return MsgBoxResult.Ok
        End Function

        ''' <summary>The user named by the volume licences; there are none here.</summary>
        Public Function YSUtil_GetUserNameFromVolumeLicenses() As String
            Return ""
        End Function
    End Module

    Public Class CLog
        ''' <summary>Writes one line to standard output; display is not used here.</summary>
        Public Sub SaveMessage(ByVal section As String, ByVal functionName As String, ByVal message As String, ByVal display As Boolean)
            Console.WriteLine("[" & section & "] " & functionName & ": " & message)
        End Sub
    End Class

    ''' <summary>The names of the files in FolderName that fit FileNameMask, sorted.</summary>
    Public Class CFileList
        Public Property FolderName As String
        Public Property FileNameMask As String

        Private Function Names() As String()
            Dim found = IO.Directory.GetFiles(FolderName, FileNameMask)
            For i = 0 To found.Length - 1
                found(i) = IO.Path.GetFileName(found(i))
            Next
            Array.Sort(found, StringComparer.Ordinal)
            Return found
        End Function

        Public Function FileCount() As Integer
            Return Names().Length
        End Function

        Public Function FileName(ByVal index As Integer) As String
            Return Names()(index)
        End Function
    End Class
End Namespace
