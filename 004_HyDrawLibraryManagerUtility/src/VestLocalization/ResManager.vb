Imports System.IO
Imports HyDrawLibraryManager_Utility

Namespace Global.VestLocalization
    ''' <summary>
    ''' The user interface texts of the Library Manager's parts. Each text is looked up by its key in
    ''' the string table of the language that CUtility.Language names (Strings.&lt;language&gt;.txt,
    ''' embedded with this assembly), then in the English table (Strings.txt). A key found in neither
    ''' is given back as it is.
    ''' </summary>
    Public Class ResManager
        Private ReadOnly mvarStrings As Dictionary(Of String, String)

        Public Sub New()
            Dim language As String = String.Empty
            Try
                language = New CUtility().Language
            Catch ex As Exception
            End Try
            mvarStrings = ReadTable(String.Empty)
            If Not String.IsNullOrEmpty(language) Then
                For Each item As KeyValuePair(Of String, String) In ReadTable("." & language)
                    mvarStrings(item.Key) = item.Value
                Next
            End If
        End Sub

        Private Shared Function ReadTable(ByVal suffix As String) As Dictionary(Of String, String)
            Dim table As New Dictionary(Of String, String)
            Dim stream As Stream = GetType(ResManager).Assembly.GetManifestResourceStream("VestLocalization.Strings" & suffix & ".txt")
            If stream Is Nothing Then Return table
            Using reader As New StreamReader(stream)
                Do While reader.Peek() >= 0
                    Dim line As String = reader.ReadLine()
                    Dim index As Integer = line.IndexOf("="c)
                    If index > 0 AndAlso Not line.StartsWith("#") Then table(line.Substring(0, index)) = line.Substring(index + 1)
                Loop
            End Using
            Return table
        End Function

        Public Function GetString(ByVal key As String) As String
            Dim text As String = Nothing
            If mvarStrings.TryGetValue(key, text) Then Return text
            Return key
        End Function

        ''' <summary>
        ''' Gives each control, tool strip item and the form's caption the text of the key that its
        ''' current text spells ("Select All" is the key SelectAll), where the table holds that key.
        ''' </summary>
        Public Sub UpdateFromResourceFile(ByVal controls As Control.ControlCollection, ByRef formText As String)
            formText = Translate(formText)
            For Each oControl As Control In controls
                oControl.Text = Translate(oControl.Text)
                If TypeOf oControl Is ToolStrip Then UpdateItems(CType(oControl, ToolStrip).Items)
                UpdateFromResourceFile(oControl.Controls, String.Empty)
            Next
        End Sub

        Private Sub UpdateItems(ByVal items As ToolStripItemCollection)
            For Each item As ToolStripItem In items
                item.Text = Translate(item.Text)
                If TypeOf item Is ToolStripDropDownItem Then UpdateItems(CType(item, ToolStripDropDownItem).DropDownItems)
            Next
        End Sub

        Private Function Translate(ByVal text As String) As String
            If String.IsNullOrEmpty(text) Then Return text
            Dim key As New System.Text.StringBuilder
            For Each word As String In System.Text.RegularExpressions.Regex.Split(text, "[^A-Za-z0-9]+")
                If word <> String.Empty Then key.Append(Char.ToUpper(word(0))).Append(word.Substring(1))
            Next
            Dim translated As String = Nothing
            If key.Length > 0 AndAlso mvarStrings.TryGetValue(key.ToString(), translated) Then Return translated
            Return text
        End Function
    End Class
End Namespace
