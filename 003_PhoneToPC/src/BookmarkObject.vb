''' <summary>
''' Models a bookmark tree in which folders own child lists and leaf entries may carry a history
''' record whose URL, visit count and last-visit date take over for display. Nodes are built with a
''' title, folder flag and row ID. A recursive depth-first search finds a node by row ID, and a
''' second recursion mirrors the folder nodes into a TreeNode hierarchy, tagging each node with its
''' bookmark.
''' </summary>
Public Class SafariHistoryObject
    Public lastVisitedDate As Date
    Public visitCount As Integer = 0
    Public title As String = ""
    Public url As String = ""
End Class

Public Class BookmarkObject
    Public _isFolder As Boolean
    Public _title As String
    Public _url As String
    Public _rowID As UInt32
    Public _children As List(Of BookmarkObject)
    Public _historyObj As SafariHistoryObject = Nothing
    Public _historyGroupDaysAgo As Integer
    Public _historyGroupDuration As Integer

    ''' <summary>
    ''' Only folders get a child list, so code that walks _children must check _isFolder first.
    ''' </summary>
    Public Sub New(ByVal title As String, ByVal isFolder As Boolean, ByVal rowID As UInt32)
        _title = title
        _isFolder = isFolder
        _rowID = rowID
        If isFolder = True Then
            _children = New List(Of BookmarkObject)
        End If
    End Sub

    Public ReadOnly Property Title As String
        Get
            Return _title
        End Get
    End Property

    Public ReadOnly Property URL As String
        Get
            If _historyObj IsNot Nothing Then
                Return _historyObj.url
            Else
                Return _url
            End If
        End Get
    End Property

    ''' <summary>
    ''' Yields Nothing when there is no history or the count is zero, so zero visits displays as
    ''' blank.
    ''' </summary>
    Public ReadOnly Property Visits As String
        Get
            If _historyObj IsNot Nothing AndAlso _
                _historyObj.visitCount > 0 Then
                Return _historyObj.visitCount
            End If
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property DateVisited As String
        Get
            If _historyObj IsNot Nothing Then
                Return _historyObj.lastVisitedDate
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Preorder search that returns the first match, so a folder matching the row ID wins over its
    ''' descendants; yields Nothing if absent.
    ''' </summary>
    Public Shared Function bookmarkObjWithRowID(ByVal rowID As UInt32, ByRef rootNode As BookmarkObject)
        If rootNode._rowID = rowID Then
            Return rootNode
        ElseIf rootNode._isFolder = True Then
            For Each child As BookmarkObject In rootNode._children
                Dim result As BookmarkObject = bookmarkObjWithRowID(rowID, child)
                If result IsNot Nothing Then
                    Return result
                End If
            Next
        End If
        ' not found
        Return Nothing
    End Function

    Public Shared Sub addNodesToParentNode(ByRef parentNode As TreeNode, ByRef rootBookmark As BookmarkObject)

        ' Leaf bookmarks add nothing, so the view lists folders alone; Tag maps a selected node
        ' back to its bookmark.
        If rootBookmark._isFolder = True Then
            Dim rootNode As TreeNode = New TreeNode(rootBookmark._title)
            rootNode.Tag = rootBookmark
            parentNode.Nodes.Add(rootNode)
            For Each child As BookmarkObject In rootBookmark._children
                addNodesToParentNode(rootNode, child)
            Next
        End If

    End Sub

End Class
