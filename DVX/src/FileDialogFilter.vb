''' <summary>
''' Builds file dialog filter strings as "description|patterns" pairs, each followed by an all-files
''' pair; only some descriptions go through Res for translation.
''' </summary>
Public Class FileDialogFilter
    Public Shared Function GetExecutable() As String
        Return GetLinePlusAll(Res("Executables"), "*.exe")
    End Function

    Public Shared Function GetDVXProject() As String
        Return GetLinePlusAll("Project Files", "*.dvx")
    End Function

    Public Shared Function GetVideo() As String
        Return "avi,d2v,vob,mpg,mpv,m2v,pva,ts,ogm,mkv,rm,rmvb,wmv" _
            & "|*.ogm;*.mkv;*.rm;*.rmvb;*.wmv;*.ts;*.avi;*.mpv;*.pva;*.vob;*.mpg;*.m2v;*.d2v|" & GetAllFiles()
    End Function

    Public Shared Function GetAudio() As String
        Return "wav,mp2,mp3,mpa,ac3,ogg,lst,aac,mp4,mpg,raw" _
            & "|*.wav;*.mp2;*.mp3;*.mpa;*.ac3;*.ogg;*.lst;*.aac;*.mp4;*.mpg;*.raw|" & GetAllFiles()
    End Function

    Public Shared Function GetAllFiles() As String
        Return Res("All Files") & " (*.*)|*.*"
    End Function

    Public Shared Function GetLinePlusAll(text As String, ParamArray patterns() As String) As String
        ' For "Executables" and "*.exe" this gives "Executables (*.exe)|*.exe|All Files (*.*)|*.*"
        ' when Res returns the keys unchanged; several patterns are shown joined with "; " and
        ' matched joined with ";".
        Return text & " (" & StringHelp.Join(patterns, "; ") & ")" & "|" & StringHelp.Join(patterns, ";") & "|" & GetAllFiles()
    End Function
End Class
