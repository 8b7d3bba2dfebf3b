' Wraps one row of the project's group table and exposes its columns as typed properties. A
' GroupData either adds a new row or finds an existing row by key. It reads its nodes from the
' node table by matching GroupId. Save and Delete call AcceptChanges on the whole group table, so
' they also commit pending changes to other groups' rows. Each Try block catches an exception and
' rethrows it with Throw, which leaves the exception and its stack trace unchanged.
Imports System.Diagnostics.CodeAnalysis

Public Class GroupData


#Region " Members"
    Private _ProjectData As ProjectData
    ''' <summary>
    ''' The row that every property reads and writes; only the constructors assign it.
    ''' </summary>
    Private _GroupRow As DataRow
#End Region



#Region " Public Properties"
    Public Property GroupId() As Integer
        Get
            Return _GroupRow("GroupId")
        End Get
        Set(ByVal Value As Integer)
            _GroupRow("GroupId") = Value
        End Set
    End Property

    Public Property ProjectId() As Integer
        Get
            Return _GroupRow("ProjectId")
        End Get
        Set(ByVal Value As Integer)
            _GroupRow("ProjectId") = Value
        End Set
    End Property

    Public Property Index() As Integer
        Get
            ' A null Index reads as -1. The row is not written, so an Unchanged row stays so.
            If _GroupRow("Index") Is DBNull.Value Then Return -1
            Return _GroupRow("Index")
        End Get
        Set(ByVal Value As Integer)
            _GroupRow("Index") = Value
        End Set
    End Property

    Public Property Text() As String
        Get
            ' A null Text reads as String.Empty, and the row is not written.
            If _GroupRow("Text") Is DBNull.Value Then Return String.Empty
            Return _GroupRow("Text")
        End Get
        Set(ByVal Value As String)
            _GroupRow("Text") = Value
        End Set
    End Property

    Public Property Description() As String
        Get
            If _GroupRow("Description") Is DBNull.Value Then Return String.Empty
            Return _GroupRow("Description")
        End Get
        Set(ByVal Value As String)
            _GroupRow("Description") = Value
        End Set
    End Property

    Public ReadOnly Property ProjectDataSet() As DataSet
        Get
            Return _ProjectData.ProjectDataSet
        End Get
    End Property

    ''' <summary>
    ''' Any state other than Unchanged counts as a change. A row just added by a constructor is
    ''' Added, so this is True until Save.
    ''' </summary>
    Public ReadOnly Property HasChanges() As Boolean
        Get
            If _GroupRow.RowState = DataRowState.Unchanged Then Return False
            Return True
        End Get
    End Property
#End Region


#Region "Nodes"
    <SuppressMessage("Microsoft.Design", "CA1002:DoNotExposeGenericLists")> _
    Public ReadOnly Property Nodes() As List(Of NodeData)
        Get
            ' Each read builds a new list from the table, so changing the returned list does not
            ' change any row.
            Return GetNodes()
        End Get
    End Property
#End Region


#Region " Constructors"
    Public Sub New(ByRef projectData As ProjectData)
        Try
            _ProjectData = projectData
            ' NewRow gives a row with the table's schema and column defaults. Rows.Add attaches it
            ' in the Added state.
            _GroupRow = _ProjectData.GroupDataTable.NewRow()
            _ProjectData.GroupDataTable.Rows.Add(_GroupRow)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(ByRef projectData As ProjectData, ByVal groupId As Integer)
        Try
            _ProjectData = projectData
            If groupId > 0 Then
                ' DataRowCollection.Find searches by primary key and returns Nothing when no row
                ' has this id. _GroupRow is then Nothing, and the first property access fails.
                _GroupRow = _ProjectData.GroupDataTable.Rows.Find(groupId)
            Else
                ' An id of zero or less creates a new row, as the first constructor does.
                _GroupRow = _ProjectData.GroupDataTable.NewRow()
                _ProjectData.GroupDataTable.Rows.Add(_GroupRow)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region


#Region " Public Methods"
    Public Sub Save()
        Try
            ' AcceptChanges commits every row of the group table, not only this one: Added and
            ' Modified rows become Unchanged. Nothing is written beyond the in-memory table.
            If Me.HasChanges Then _ProjectData.GroupDataTable.AcceptChanges()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Function Copy() As GroupData
        Try
            ' The copy gets a new row, and GroupId is not copied. A source whose Index is null
            ' reads as -1, so the copy stores -1 instead of DBNull.
            Dim newGroup As GroupData = New GroupData(_ProjectData)
            newGroup.ProjectId = Me.ProjectId
            newGroup.Index = Me.Index
            newGroup.Text = Me.Text
            newGroup.Description = Me.Description
            newGroup.Save()
            Return newGroup
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Sub Delete()
        Try
            ' Delete marks the row as Deleted, or removes it at once if it was Added.
            ' AcceptChanges then removes the Deleted row from the table.
            _GroupRow.Delete()
            _ProjectData.GroupDataTable.AcceptChanges()
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region


#Region " Private Methods"
    Private Function GetNodes() As List(Of NodeData)
        Dim nodes As List(Of NodeData)
        Dim myNodeView As DataRowView

        Try
            nodes = New List(Of NodeData)
            ' For GroupId 5 the filter is "GroupId = 5"; CurrentRows leaves out deleted rows, and
            ' the empty sort keeps the view's default order.
            Dim myDataView As DataView = New DataView(_ProjectData.NodeDataTable, "GroupId = " & GroupId & "", "", DataViewRowState.CurrentRows)
            For Each myNodeView In myDataView
                nodes.Add(New NodeData(_ProjectData, CInt(myNodeView.Item("NodeId"))))
            Next myNodeView

            ' List.Sort is not stable, so nodes with equal Index values may come in any order.
            nodes.Sort(AddressOf CompareByIndex)

            Return nodes
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Shared Function CompareByIndex(ByVal node1 As NodeData, ByVal node2 As NodeData) As Integer
        Try
            ' Orders nodes by ascending Index for List.Sort.
            Return node1.Index.CompareTo(node2.Index)
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

End Class
