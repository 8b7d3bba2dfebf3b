Imports System.IO

''' <summary>
''' The recent-files list, most recent first. It lasts between runs in a plain text file, one path
''' a line, in the user's application data folder under the name given to Initialize.
''' </summary>
Public Class MRUManager

    Private Const MaxFiles As Integer = 10

    Private _mruList As New List(Of String)
    Private _listFile As String

    Public ReadOnly Property MruList() As List(Of String)
        Get
            Return _mruList
        End Get
    End Property

    ''' <summary>
    ''' Reads the list saved for appName; where none was saved yet, the list is empty.
    ''' </summary>
    Public Sub Initialize(ByVal appName As String)
        _listFile = Path.Combine(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), appName), "recent.txt")
        _mruList.Clear()
        If File.Exists(_listFile) Then
            For Each line As String In File.ReadAllLines(_listFile)
                If line.Length > 0 Then _mruList.Add(line)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Puts the file on top, once; the oldest entries past MaxFiles drop off.
    ''' </summary>
    Public Sub Add(ByVal file As String)
        _mruList.Remove(file)
        _mruList.Insert(0, file)
        If _mruList.Count > MaxFiles Then _mruList.RemoveRange(MaxFiles, _mruList.Count - MaxFiles)
    End Sub

    Public Sub Remove(ByVal file As String)
        _mruList.Remove(file)
    End Sub

    Public Sub Save()
        Directory.CreateDirectory(Path.GetDirectoryName(_listFile))
        File.WriteAllLines(_listFile, _mruList.ToArray())
    End Sub

    ''' <summary>
    ''' Shortens a path for the menu to at most maxLength characters, keeping the file name and as
    ''' much of the folder's start as fits, e.g. "/home/ann/wri...chapter.wxp".
    ''' </summary>
    Public Shared Function GetDisplayName(ByVal file As String, ByVal maxLength As Integer) As String
        If file.Length <= maxLength Then Return file
        Dim name As String = Path.GetFileName(file)
        If name.Length + 3 >= maxLength Then Return name.Substring(0, Math.Min(name.Length, maxLength))
        Return file.Substring(0, maxLength - name.Length - 3) & "..." & name
    End Function

End Class
