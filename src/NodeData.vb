' Wraps one row of the project's node table and exposes its columns as typed properties, where
' null reads as -1 or an empty string. A constructor either adds a fresh row or finds an existing
' one by its primary key. Child nodes are the rows with the same GroupId whose ParentId equals
' this NodeId, sorted by Index. Save and Delete commit through AcceptChanges on the whole table,
' so they also commit pending edits on every other row.
Imports System.Windows.Forms
Imports PureComponents.Navigator
Imports PureComponents
Imports System
Imports Microsoft.VisualBasic
Imports System.Data

Public Class NodeData

    ''' <summary>
    ''' Shared project data that owns the node table; GetNodes passes it to every child wrapper, so
    ''' all wrappers edit one table.
    ''' </summary>
    Private _ProjectData As ProjectData
    ''' <summary>
    ''' Properties read and write this row directly, so a setter's change is visible in the table at
    ''' once.
    ''' </summary>
    Private _NodeRow As DataRow

#Region "Node Properties"

    Public Property NodeId() As Integer
        Get
            ' Unlike the other properties, there is no null check here, so reading NodeId or
            ' GroupId on a new row before it is set fails in CInt.
            NodeId = CInt(_NodeRow("NodeId"))
        End Get
        Set(ByVal Value As Integer)
            _NodeRow("NodeId") = Value
        End Set
    End Property

    Public Property GroupId() As Integer
        Get
            GroupId = CInt(_NodeRow("GroupId"))
        End Get
        Set(ByVal Value As Integer)
            _NodeRow("GroupId") = Value
        End Set
    End Property

    Public Property Index() As Integer
        Get
            ' A null field reads as a default (-1 here, String.Empty for the text fields). The row
            ' is not written, so a plain read leaves HasChanges as it was.
            If _NodeRow("Index") Is DBNull.Value Then
                Return -1
            End If
            Index = CInt(_NodeRow("Index"))
        End Get
        Set(ByVal Value As Integer)
            _NodeRow("Index") = Value
        End Set
    End Property

    Public Property Level() As Integer
        Get
            If _NodeRow("Level") Is DBNull.Value Then
                Return -1
            End If
            Level = CInt(_NodeRow("Level"))
        End Get
        Set(ByVal Value As Integer)
            _NodeRow("Level") = Value
        End Set
    End Property

    Public Property ParentId() As Integer
        Get
            If _NodeRow("ParentId") Is DBNull.Value Then
                ' A stored -1 and a null both read as -1, so callers cannot tell the two apart.
                Return -1
            End If
            ParentId = CInt(_NodeRow("ParentId"))
        End Get
        Set(ByVal Value As Integer)
            _NodeRow("ParentId") = Value
        End Set
    End Property

    Public Property Key() As String
        Get
            If _NodeRow("Key") Is DBNull.Value Then
                Return String.Empty
            End If
            Key = _NodeRow("Key").ToString
        End Get
        Set(ByVal Value As String)
            _NodeRow("Key") = Value
        End Set
    End Property

    Public Property Caption() As String
        Get
            If _NodeRow("Caption") Is DBNull.Value Then
                Return String.Empty
            End If
            Caption = _NodeRow("Caption").ToString
        End Get
        Set(ByVal Value As String)
            _NodeRow("Caption") = Value
        End Set
    End Property

    Public Property Content() As String
        Get
            If _NodeRow("Content") Is DBNull.Value Then
                Return String.Empty
            End If
            Content = _NodeRow("Content").ToString
        End Get
        Set(ByVal Value As String)
            _NodeRow("Content") = Value
        End Set
    End Property

    Public ReadOnly Property ProjectDataSet() As DataSet
        Get
            Return _ProjectData.ProjectDataSet
        End Get
    End Property

    Public ReadOnly Property HasChanges() As Boolean
        Get
            ' Added, Modified and Deleted all count as changes; a row made by the first
            ' constructor is Added, so this is True until Save.
            If _NodeRow.RowState = DataRowState.Unchanged Then
                HasChanges = False
            Else
                HasChanges = True
            End If
        End Get
    End Property

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1002:DoNotExposeGenericLists")> _
    Public ReadOnly Property Nodes() As List(Of NodeData)
        Get
            ' Every read runs a new query and builds new wrappers, so keep the result rather than
            ' reading it repeatedly in a loop.
            Return GetNodes()
        End Get
    End Property

#End Region

#Region "Instantiation"

    ' Instantiate a new node object
    Public Sub New(ByRef projectData As ProjectData)
        Try
            _ProjectData = projectData
            _NodeRow = _ProjectData.NodeDataTable.NewRow
            _ProjectData.NodeDataTable.Rows.Add(_NodeRow)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ' Instantiate a an existing node object
    Public Sub New(ByRef projectData As ProjectData, ByVal nodeId As Integer)
        Try
            _ProjectData = projectData
            ' An id of zero or less, such as -1, adds a new row instead. Rows.Find needs a primary
            ' key on the table and returns Nothing when no row matches.
            If nodeId > 0 Then
                _NodeRow = _ProjectData.NodeDataTable.Rows.Find(nodeId)
            Else
                _NodeRow = _ProjectData.NodeDataTable.NewRow
                _ProjectData.NodeDataTable.Rows.Add(_NodeRow)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "Methods"

    Public Sub Save()
        Try
            ' AcceptChanges sets every pending row in the table to Unchanged, not only this one.
            If Me.HasChanges Then
                _ProjectData.NodeDataTable.AcceptChanges()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub Delete()
        Try
            ' An Added row is removed outright, while other rows are marked Deleted until
            ' AcceptChanges removes them. In both cases this wrapper no longer refers to a row in
            ' the table.
            _NodeRow.Delete()
            _ProjectData.NodeDataTable.AcceptChanges()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Function GetNodes() As List(Of NodeData)
        Try
            Dim rtnNodes As New List(Of NodeData)
            ' For GroupId 3 and NodeId 12, the filter is "GroupId = 3 And parentId = 12".
            ' CurrentRows leaves out rows marked Deleted.
            Dim dvNodes As DataView = New DataView(_ProjectData.NodeDataTable, "GroupId = " & GroupId & " And parentId = " & NodeId, "", DataViewRowState.CurrentRows)
            For Each dvRow As DataRowView In dvNodes
                ' A child with NodeId 0 or less would make the constructor add a new row instead
                ' of loading the child.
                rtnNodes.Add(New NodeData(_ProjectData, CInt(dvRow("NodeId"))))
            Next
            ' List.Sort is not stable, so children with equal Index values can come back in any
            ' order.
            rtnNodes.Sort(AddressOf CompareByIndex)
            Return rtnNodes
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Shared Function CompareByIndex(ByVal node1 As NodeData, ByVal node2 As NodeData) As Integer
        Try
            ' A null Index reads as -1, so such nodes sort before index 0.
            Return node1.Index.CompareTo(node2.Index)
        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

End Class
