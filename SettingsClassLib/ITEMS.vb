Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' One saved script: the folders and options of frmApp under the name in Script.
''' </summary>
Public Class TIFFITEM
    Public Source As String
    Public Target As String
    Public Prefix As String
    Public Script As String
    Public Overwrite As Boolean
    Public DeleteSource As Boolean
    Public CopyNoBreak As Boolean
    Public BreakOnPrefix As Boolean
    Public DeleteBC As Boolean
    Public DeleteBlank As Boolean
    Public BlankPercentage As Integer
    Public BreakType As Integer
End Class

''' <summary>
''' The saved scripts and the timer interval, kept in one XML file in the program's folder.
''' </summary>
Public Class ITEMS
    Private Const FileName As String = "Scripts.xml"

    Public Scripts As New List(Of TIFFITEM)
    Public INTERVAL As Integer

    Public ReadOnly Property COUNT() As Integer
        Get
            Return Scripts.Count
        End Get
    End Property

    ''' <summary>
    ''' Adds the script, replacing one saved under the same name.
    ''' </summary>
    Public Sub Add(ByVal oItem As TIFFITEM)
        Remove(oItem.Script)
        Scripts.Add(oItem)
    End Sub

    Public Sub Remove(ByVal szScript As String)
        Scripts.RemoveAll(Function(o) o.Script = szScript)
    End Sub

    ''' <summary>
    ''' Reads the scripts file in szFolder; Nothing where there is none.
    ''' </summary>
    Public Function DeserializeSettings(ByVal szFolder As String) As ITEMS
        Dim szFile As String = Path.Combine(szFolder, FileName)
        If Not File.Exists(szFile) Then
            Return Nothing
        End If
        Using sRead As Stream = File.OpenRead(szFile)
            Return CType(New XmlSerializer(GetType(ITEMS)).Deserialize(sRead), ITEMS)
        End Using
    End Function

    Public Sub SerializeSettings(ByVal szFolder As String)
        Using sWrite As Stream = File.Create(Path.Combine(szFolder, FileName))
            Dim oSerializer As New XmlSerializer(GetType(ITEMS))
            oSerializer.Serialize(sWrite, Me)
        End Using
    End Sub
End Class
