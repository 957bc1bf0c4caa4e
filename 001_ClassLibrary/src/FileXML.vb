' Loads XML files and looks up nodes, attributes and text. A missing file, an unreadable file, a
' missing item or an empty value each raises its own exception type. Callers load with LoadXML,
' then use XPath lookups (SelectSingleNode) or tag-name lookups (GetElementsByTagName). Only
' IsAttribute and getValueNoCheck raise none of these custom exceptions.
Imports System
Imports System.IO
Imports system.windows.forms
Imports System.Xml

<Serializable()> _
Public Class FileXML
    Public Shared Function LoadXML(ByVal fPath As String) As XmlDocument

        Dim fName As String = Path.GetFileName(fPath)
        If (Not (File.Exists(fPath))) Then
            ' The exception carries only the file name, not the full path.
            Throw New NotExistsException(fName)
        Else
            Try
                Dim doc As New XmlDocument
                doc.Load(fPath)
                Return doc
            Catch ex As Exception
                Throw New FileReadException(Path.GetFileName(fPath))
            End Try
        End If
    End Function
    ''' <summary>
    ''' Item is an XPath evaluated against the document; on success the matching node is passed back
    ''' through Node.
    ''' </summary>
    Public Shared Sub chkItem(ByVal doc As XmlDocument, ByRef Node As XmlNode, ByVal Item As String)
        Node = doc.SelectSingleNode(Item)
        If Node Is Nothing Then
            Throw New NoItemException()
        End If
    End Sub
    ''' <summary>
    ''' Node is passed by value here, so this overload only checks that Item matches beneath Node;
    ''' the caller's reference stays unchanged.
    ''' </summary>
    Public Shared Sub chkItem(ByVal Node As XmlNode, ByVal Item As String)
        Node = Node.SelectSingleNode(Item)
        If Node Is Nothing Then
            Throw New NoItemException()
        End If
    End Sub
    Public Shared Sub hasAttribute(ByVal Node As XmlElement, ByVal Item As String)
        If Node.HasAttribute(Item) = False Then
            Throw New NoItemException()
        End If
    End Sub
    ''' <summary>
    ''' Item の属性があればTrue なければFalse
    ''' </summary>
    Public Shared Function IsAttribute(ByVal Node As XmlElement, ByVal Item As String) As Boolean
        If Node.HasAttribute(Item) = False Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Item must select an existing node. Text content counts as a child, so &lt;a&gt;x&lt;/a&gt;
    ''' passes while &lt;a/&gt; throws NoItemException.
    ''' </summary>
    Public Shared Sub hasChildNodes(ByVal Node As XmlElement, ByVal Item As String)
        If Node.SelectSingleNode(Item).HasChildNodes = False Then
            Throw New NoItemException()
        End If
    End Sub
    ''' <summary>
    ''' Matches elements by tag name at any depth rather than by XPath, and throws instead of
    ''' returning an empty list.
    ''' </summary>
    Public Shared Function getNodeList(ByVal doc As XmlDocument, ByVal Item As String) As XmlNodeList
        Dim List As XmlNodeList
        List = doc.GetElementsByTagName(Item)
        If List.Count = 0 Then
            Throw New NoItemException()
        End If
        Return List
    End Function
    Public Shared Function getNodeList(ByVal Node As XmlElement, ByVal Item As String) As XmlNodeList
        Dim List As XmlNodeList
        List = Node.GetElementsByTagName(Item)
        If List.Count = 0 Then
            Throw New NoItemException()
        End If
        Return List
    End Function
    Public Shared Function getNode(ByVal Node As XmlElement, ByVal Item As String) As XmlElement
        Node = Node.SelectSingleNode(Item)
        If Node Is Nothing Then
            Throw New NoItemException()
        End If
        Return Node
    End Function
    ''' <summary>
    ''' GetAttribute returns an empty string for a missing attribute, so a missing attribute and an
    ''' empty one both throw; IsAttribute tells them apart.
    ''' </summary>
    Public Shared Function getAttribute(ByVal Node As XmlElement, ByVal Item As String) As String
        Dim strVal As String
        strVal = Node.GetAttribute(Item)
        If strVal = "" Then
            Throw New ValueNothingException()
        Else
            Return strVal
        End If
    End Function
    ''' <summary>
    ''' InnerText joins all descendant text; only a fully empty result throws, so whitespace-only
    ''' text is returned.
    ''' </summary>
    Public Shared Function getValue(ByVal Node As XmlElement, ByVal Item As String) As String
        Dim strVal As String
        strVal = Node.SelectSingleNode(Item).InnerText
        If strVal = "" Then
            Throw New ValueNothingException()
        Else
            Return strVal
        End If
    End Function
    Public Shared Function getValue(ByVal Node As XmlElement) As String
        Dim strVal As String
        strVal = Node.InnerText
        If strVal = "" Then
            Throw New ValueNothingException()
        Else
            Return strVal
        End If
    End Function
    Public Shared Function getValueNoCheck(ByVal Node As XmlElement, ByVal Item As String) As String
        Dim strVal As String
        strVal = Node.SelectSingleNode(Item).InnerText
        Return strVal
    End Function



End Class
