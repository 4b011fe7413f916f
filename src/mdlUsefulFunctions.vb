Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Web

''' <summary>
''' Small helpers that the windows and the list classes share.
''' </summary>
Module mdlUsefulFunctions

    ''' <summary>The part of a path or URL after its last slash or backslash.</summary>
    Friend Function FilenameFromPath(ByVal filepath As String) As String
        Return filepath.Substring(filepath.LastIndexOfAny(New Char() {"\"c, "/"c}) + 1)
    End Function

    ''' <summary>125000 gives "2:05", 3725000 gives "1:02:05".</summary>
    Friend Function MillisecondsToTimeString(ByVal ms As Long) As String
        Dim t As TimeSpan = TimeSpan.FromMilliseconds(ms)
        If t.Hours > 0 Then Return String.Format("{0}:{1:00}:{2:00}", Int(t.TotalHours), t.Minutes, t.Seconds)
        Return String.Format("{0}:{1:00}", t.Minutes, t.Seconds)
    End Function

    ''' <summary>
    ''' Turns a feed's description, with its CDATA, entities and HTML markup, into readable text:
    ''' line and paragraph breaks become new lines, other tags are dropped.
    ''' </summary>
    Friend Function CleanUp(ByVal s As String) As String
        If s Is Nothing Then Return ""
        s = Regex.Replace(s, "<!\[CDATA\[|\]\]>", "")
        s = HttpUtility.HtmlDecode(s)
        s = Regex.Replace(s, "<\s*(br|p|/p)\s*/?>", vbCrLf, RegexOptions.IgnoreCase)
        s = Regex.Replace(s, "<[^>]*>", "")
        Return s.Trim
    End Function

    Friend Function FileExists(ByVal filepath As String) As Boolean
        Return File.Exists(filepath)
    End Function

    ''' <summary>Opens a file or a web address with the system's handler: xdg-open on Unix, where Mono's shell execute does not run it.</summary>
    Friend Sub ExecuteFile(ByVal filepath As String)
        If filepath.Trim.Length > 0 Then
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                Process.Start(New ProcessStartInfo("xdg-open", ControlChars.Quote & filepath & ControlChars.Quote) With {.UseShellExecute = False})
            Else
                Process.Start(filepath)
            End If
        End If
    End Sub

    Friend Sub MoveListBoxItemUp(ByVal lb As ListBox)
        Dim i As Integer = lb.SelectedIndex
        If i > 0 Then MoveListBoxItem(lb, i, i - 1)
    End Sub

    Friend Sub MoveListBoxItemDown(ByVal lb As ListBox)
        Dim i As Integer = lb.SelectedIndex
        If i >= 0 AndAlso i < lb.Items.Count - 1 Then MoveListBoxItem(lb, i, i + 1)
    End Sub

    Friend Sub MoveListBoxItemToTop(ByVal lb As ListBox)
        If lb.SelectedIndex > 0 Then MoveListBoxItem(lb, lb.SelectedIndex, 0)
    End Sub

    Friend Sub MoveListBoxItemToBottom(ByVal lb As ListBox)
        Dim i As Integer = lb.SelectedIndex
        If i >= 0 AndAlso i < lb.Items.Count - 1 Then MoveListBoxItem(lb, i, lb.Items.Count - 1)
    End Sub

    Private Sub MoveListBoxItem(ByVal lb As ListBox, ByVal source As Integer, ByVal target As Integer)
        Dim item As Object = lb.Items(source)
        lb.Items.RemoveAt(source)
        lb.Items.Insert(target, item)
        lb.SelectedIndex = target
    End Sub

    ''' <summary>A byte count as a readable size: 512 gives "512 bytes", 1536 gives "1.5 KB".</summary>
    Friend Function ConvertBytes(ByVal bytes As Long) As String
        If bytes >= 1073741824 Then Return (bytes / 1073741824).ToString("0.##") & " GB"
        If bytes >= 1048576 Then Return (bytes / 1048576).ToString("0.##") & " MB"
        If bytes >= 1024 Then Return (bytes / 1024).ToString("0.##") & " KB"
        Return bytes & " bytes"
    End Function

    Friend Sub SaveTextFile(ByVal filename As String, ByVal text As String)
        File.WriteAllText(filename, text)
    End Sub

End Module
