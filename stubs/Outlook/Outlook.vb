' Stand-in for Outlook's interop library (Microsoft.Office.Interop.Outlook): Outlook and COM
' can't be had here. Only the members that Form1 calls. The mailbox is a folder of saved
' messages on disk, one message per file: Subject:, CC:, BCC: and Date: header lines, a blank
' line, then the body.
Namespace Microsoft.Office.Interop.Outlook

    Public Class Application
        ''' <summary>
        ''' Outlook supports only "MAPI" as the namespace type. This stub ignores the argument and
        ''' returns a new namespace for any value.
        ''' </summary>
        Public Function GetNamespace(ByVal type As String) As [NameSpace]
            Return New [NameSpace]()
        End Function
    End Class

    Public Class [NameSpace]
        ' There is no profile to log on to.
        Public Sub Logon(Optional ByVal profile As Object = Nothing, Optional ByVal password As Object = Nothing,
                         Optional ByVal showDialog As Object = Nothing, Optional ByVal newSession As Object = Nothing)
        End Sub

        ''' <summary>Lets the user choose the mail folder; Nothing on Cancel.</summary>
        Public Function PickFolder() As MAPIFolder
            Using dlg As New System.Windows.Forms.FolderBrowserDialog()
                dlg.Description = "Select Folder"
                If dlg.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Return Nothing
                Return New Folder(dlg.SelectedPath)
            End Using
        End Function
    End Class

    Public Class MAPIFolder
        Private ReadOnly path As String
        Public Sub New(ByVal path As String)
            Me.path = path
        End Sub
        Public ReadOnly Property Items As Items
            Get
                Dim files As String() = System.IO.Directory.GetFiles(path)
                Array.Sort(files, StringComparer.Ordinal)
                Return New Items(Array.ConvertAll(files, Function(f) New MailItem(f)))
            End Get
        End Property
    End Class

    Public Class Folder
        Inherits MAPIFolder
        Public Sub New(ByVal path As String)
            MyBase.New(path)
        End Sub
    End Class

    Public Class Items
        Private ReadOnly mails As MailItem()
        Friend Sub New(ByVal mails As MailItem())
            Me.mails = mails
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return mails.Length
            End Get
        End Property
        ''' <summary>1-based, as Outlook's collections are.</summary>
        Public Function Item(ByVal index As Object) As Object
            Return mails(CInt(index) - 1)
        End Function
    End Class

    Public Class MailItem
        Public Property Subject As String = ""
        Public Property Body As String = ""
        Public Property EntryID As String
        Public Property ReceivedTime As Date
        Public Property CC As String = ""
        Public Property BCC As String = ""

        Friend Sub New(ByVal file As String)
            ' In Outlook, EntryID is an identifier that the message store assigns. Here it is only
            ' the file's name, so files of the same name in two folders give equal EntryIDs.
            EntryID = System.IO.Path.GetFileName(file)
            ReceivedTime = System.IO.File.GetLastWriteTime(file)
            Dim lines As String() = System.IO.File.ReadAllLines(file)
            Dim i As Integer = 0
            While i < lines.Length AndAlso lines(i) <> ""
                Dim colon As Integer = lines(i).IndexOf(":"c)
                If colon > 0 Then
                    Dim value As String = lines(i).Substring(colon + 1).Trim()
                    Select Case lines(i).Substring(0, colon).Trim().ToUpperInvariant()
                        Case "SUBJECT" : Subject = value
                        Case "CC" : CC = value
                        Case "BCC" : BCC = value
                        Case "DATE"
                            Dim d As Date
                            If Date.TryParse(value, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then ReceivedTime = d
                    End Select
                End If
                i += 1
            End While
            If i < lines.Length Then Body = String.Join(vbCrLf, lines, i + 1, lines.Length - i - 1)
        End Sub
    End Class

End Namespace
