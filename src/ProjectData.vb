Option Explicit On
Option Strict On

Imports System.ArgumentNullException
Imports System.NotImplementedException

Imports System.IO.File

Imports System.Windows.Forms.MessageBox
Imports System.Windows.Forms.MessageBoxButtons
Imports System.Windows.Forms.MessageBoxIcon

Imports System.Data
Imports System.Data.DataSet
Imports System.Data.DataTable

''' <summary>
''' Holds one document as a DataSet of three tables, WriterPadDocument, Group and Node, nested
''' by two relations. The document-level properties all read and write the table's single row at
''' index 0, so that row must exist before any of them is used.
''' </summary>
Public Class ProjectData
    Implements IDisposable

#Region " Class Level Variables "

    Private _Created As Date = Date.MinValue
    Private _Updated As Date = Date.MinValue

    Private _DocumentDataTable As DataTable
    Private _GroupDataTable As DataTable
    Private _NodeDataTable As DataTable

    Private _DocumentDataSet As DataSet

    Private _FileName As String
    Private _FilePath As String

#End Region

#Region " Properties "

#Region " WriterPadDocument "

    ''' <summary>
    ''' Throws if the WriterPadDocument table has no rows. Both build paths leave one row there:
    ''' the default row, or the row read from the file.
    ''' </summary>
    Public Property ProjectId() As Integer
        Get
            Return CType(_DocumentDataTable.Rows(0)("ProjectId"), Integer)
        End Get
        Set(ByVal Value As Integer)
            _DocumentDataTable.Rows(0)("ProjectId") = Value
        End Set
    End Property

    Public Property Title() As String
        Get
            ' A null Title reads as an empty string. The row is not written, so a read leaves
            ' HasChanges as it was.
            If _DocumentDataTable.Rows(0)("Title") Is DBNull.Value Then
                Return String.Empty
            End If
            Return CStr(_DocumentDataTable.Rows(0)("Title"))
        End Get
        Set(ByVal Value As String)
            _DocumentDataTable.Rows(0)("Title") = Value
        End Set

    End Property

    Public Property Author() As String
        Get
            If _DocumentDataTable.Rows(0)("Author") Is DBNull.Value Then
                Return String.Empty
            End If
            Return CStr(_DocumentDataTable.Rows(0)("Author"))
        End Get
        Set(ByVal Value As String)
            _DocumentDataTable.Rows(0)("Author") = Value
        End Set
    End Property

    Public Property Description() As String
        Get
            If _DocumentDataTable.Rows(0)("Description") Is DBNull.Value Then
                Return String.Empty
            End If
            Return CStr(_DocumentDataTable.Rows(0)("Description"))
        End Get
        Set(ByVal Value As String)
            _DocumentDataTable.Rows(0)("Description") = Value
        End Set
    End Property

    ''' <summary>
    ''' Created is an untyped text column, so the value is stored as text and parsed back here
    ''' with the current culture. If the text doesn't parse, TryParse leaves Date.MinValue,
    ''' which is returned.
    ''' </summary>
    Public Property Created() As DateTime
        Get
            Date.TryParse(CType(_DocumentDataTable.Rows(0)("Created"), String), _Created)
            Return _Created
        End Get
        Set(ByVal Value As DateTime)
            _DocumentDataTable.Rows(0)("Created") = Value
        End Set
    End Property

    Public Property Updated() As DateTime
        Get
            Date.TryParse(CType(_DocumentDataTable.Rows(0)("Updated"), String), _Updated)
            Return _Updated
        End Get
        Set(ByVal Value As DateTime)
            _DocumentDataTable.Rows(0)("Updated") = Value
        End Set
    End Property

    Public Property LastSelectedNodeId() As Integer
        Get
            If _DocumentDataTable.Rows(0)("LastSelectedNodeId") Is DBNull.Value Then
                ' A null value reads as -1, the same value the blank document's default row
                ' holds. Like the getters above, this read leaves the row unchanged.
                Return -1
            End If
            Return CType(_DocumentDataTable.Rows(0)("LastSelectedNodeId"), Integer)
        End Get
        Set(ByVal Value As Integer)
            _DocumentDataTable.Rows(0)("LastSelectedNodeId") = Value
        End Set
    End Property

#End Region

#Region " DocumentDataTable "

    Public Property DocumentDataTable() As DataTable
        Get
            Return _DocumentDataTable
        End Get
        Set(ByVal Value As DataTable)
            _DocumentDataTable = Value
        End Set
    End Property

#End Region

#Region " GroupDataTable "

    ''' <summary>
    ''' This reads the table by name from the DataSet, not from the field that the setter
    ''' assigns.
    ''' </summary>
    Public Property GroupDataTable() As DataTable
        Get
            Return _DocumentDataSet.Tables("Group")
        End Get
        Set(ByVal Value As DataTable)
            _GroupDataTable = Value
        End Set
    End Property

#End Region

#Region " NodeDataTable "

    Public Property NodeDataTable() As DataTable
        Get
            Return _DocumentDataSet.Tables("Node")
        End Get
        Set(ByVal Value As DataTable)
            _NodeDataTable = Value
        End Set
    End Property

#End Region

#Region " ProjectDataSet "

    Public Property ProjectDataSet() As DataSet
        Get
            Return _DocumentDataSet
        End Get
        Set(ByVal Value As DataSet)
            _DocumentDataSet = Value
        End Set
    End Property

#End Region

    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal Value As String)
            _FileName = Value
        End Set
    End Property

    Public Property FilePath() As String
        Get
            Return _FilePath
        End Get
        Set(ByVal Value As String)
            _FilePath = Value
        End Set
    End Property

    ''' <summary>
    ''' This reflects the DataSet's row states. It is cleared by AcceptChanges in the build and
    ''' in SaveFile.
    ''' </summary>
    Public ReadOnly Property HasChanges() As Boolean
        Get
            Return _DocumentDataSet.HasChanges
        End Get
    End Property

    ''' <summary>
    ''' GetGroups builds a new list on every read, so adding to or removing from it leaves the
    ''' tables unchanged.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1002:DoNotExposeGenericLists")> _
    Public ReadOnly Property Groups() As List(Of GroupData)
        Get
            Return GetGroups()
        End Get
    End Property

#End Region

#Region " Constructors "

    Public Sub New()

        MyBase.new()

        Try

            BuildNewDocumentDataSet()

        Catch ex As Exception

            Throw

        End Try

    End Sub

    Public Sub New(ByVal filepath As String)

        MyBase.new()

        Try

            ' Nothing is rejected. An empty string means a new blank document.
            If filepath Is Nothing Then Throw New ArgumentNullException("filepath")

            If filepath.Length > 0 Then

                ' file path was specified, so the user attempted to open a writerpad document

                If Exists(filepath) Then

                    BuildNewDocumentDataSet(filepath)

                    _FilePath = filepath
                    ' This keeps the text after the last backslash, e.g. "C:\Docs\a.xml" gives
                    ' "a.xml". A path with no backslash gives LastIndexOf -1 and keeps the
                    ' whole string.
                    _FileName = filepath.Substring(filepath.LastIndexOf("\") + 1)

                Else

                    ' No DataSet or tables are built, so the caller gets no instance.
                    Show("Could not find " & filepath & ".", "File Not Found", OK, Exclamation)
                    Throw New IO.FileNotFoundException("Could not find " & filepath & ".", filepath)

                End If

            Else

                ' file path wasn't specified, so New was called with no filepath specified
                ' so create a new blank document data set

                BuildNewDocumentDataSet()

            End If

        Catch ex As Exception

            Throw

        End Try

    End Sub

#End Region

#Region " Destructors "

#Region " IDisposable Implementation "


    Public Overridable Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put clean-up code in 
        ' Dispose(ByVal disposing As Boolean) below.

        Dispose(True)

        GC.SuppressFinalize(Me)

    End Sub


#End Region

    Protected Overloads Sub Dispose(ByVal disposing As Boolean)
        If disposing Then

            ' This expects the DataSet and all three table fields to be set. A second Dispose
            ' finds them Nothing and does nothing.
            If _DocumentDataSet Is Nothing Then Return
            _DocumentDataSet.Dispose()
            _DocumentDataSet = Nothing

            _DocumentDataTable.Dispose()
            _DocumentDataTable = Nothing

            _GroupDataTable.Dispose()
            _GroupDataTable = Nothing

            _NodeDataTable.Dispose()
            _NodeDataTable = Nothing

        End If

    End Sub

#End Region

#Region " Methods "

    Private Sub BuildNewDocumentDataSet()

        BuildNewDocumentDataSet("")

    End Sub

    ''' <summary>
    ''' The schema and relations are built before any file is read, so the data loads into these
    ''' tables. An empty path builds the blank document instead.
    ''' </summary>
    Private Sub BuildNewDocumentDataSet(ByVal filePath As String)

        Try

            _DocumentDataSet = New System.Data.DataSet
            _DocumentDataTable = New System.Data.DataTable
            _GroupDataTable = New System.Data.DataTable
            _NodeDataTable = New System.Data.DataTable

#Region " Create DataTable 'WriterPadDocument' "

            _DocumentDataTable.TableName = "WriterPadDocument"

            _DocumentDataTable.Columns.Add(New Data.DataColumn("ProjectId", Type.GetType("System.Int32")))
            _DocumentDataTable.Columns.Add(New Data.DataColumn("Title"))
            _DocumentDataTable.Columns.Add(New Data.DataColumn("Author"))
            _DocumentDataTable.Columns.Add(New Data.DataColumn("Description"))
            _DocumentDataTable.Columns.Add(New Data.DataColumn("Created"))
            _DocumentDataTable.Columns.Add(New Data.DataColumn("Updated"))
            _DocumentDataTable.Columns.Add(New Data.DataColumn("LastSelectedNodeId", Type.GetType("System.Int32")))

            _DocumentDataTable.Columns("ProjectId").AutoIncrement = True
            _DocumentDataTable.Columns("ProjectId").Unique = True

            ' The primary key makes each id unique and allows rows to be found by id.
            Dim docPKCol(0) As DataColumn
            docPKCol(0) = _DocumentDataTable.Columns("ProjectId")
            _DocumentDataTable.PrimaryKey = docPKCol

            _DocumentDataSet.Tables.Add(_DocumentDataTable)

#End Region

#Region " Create DataTable 'Group' "

            _GroupDataTable.TableName = "Group"

            _GroupDataTable.Columns.Add(New Data.DataColumn("GroupId", Type.GetType("System.Int32")))
            _GroupDataTable.Columns.Add(New Data.DataColumn("ProjectId", Type.GetType("System.Int32")))
            _GroupDataTable.Columns.Add(New Data.DataColumn("Index", Type.GetType("System.Int32")))
            _GroupDataTable.Columns.Add(New Data.DataColumn("Text"))
            _GroupDataTable.Columns.Add(New Data.DataColumn("Description"))

            _GroupDataTable.Columns("GroupId").AutoIncrement = True
            _GroupDataTable.Columns("GroupId").Unique = True

            Dim grpPKCol(0) As DataColumn
            grpPKCol(0) = _GroupDataTable.Columns("GroupId")
            _GroupDataTable.PrimaryKey = grpPKCol

            _DocumentDataSet.Tables.Add(_GroupDataTable)


#End Region

#Region " Create DataTable 'Node' "

            _NodeDataTable.TableName = "Node"

            _NodeDataTable.Columns.Add(New Data.DataColumn("NodeId", Type.GetType("System.Int32")))
            _NodeDataTable.Columns.Add(New Data.DataColumn("GroupId", Type.GetType("System.Int32")))
            _NodeDataTable.Columns.Add(New Data.DataColumn("Level", Type.GetType("System.Int32")))
            _NodeDataTable.Columns.Add(New Data.DataColumn("Index", Type.GetType("System.Int32")))
            _NodeDataTable.Columns.Add(New Data.DataColumn("ParentId", Type.GetType("System.Int32")))
            _NodeDataTable.Columns.Add(New Data.DataColumn("Key"))
            _NodeDataTable.Columns.Add(New Data.DataColumn("Caption"))
            _NodeDataTable.Columns.Add(New Data.DataColumn("Content"))

            _NodeDataTable.Columns("NodeId").AutoIncrement = True
            _NodeDataTable.Columns("NodeId").Unique = True

            Dim nodePKCol(0) As DataColumn
            nodePKCol(0) = _NodeDataTable.Columns("NodeId")
            _NodeDataTable.PrimaryKey = nodePKCol

            _DocumentDataSet.Tables.Add(_NodeDataTable)

#End Region

#Region " Create Relation 'relDocumentGroup' "

            ' create relationship between WriterPadDocument table and Group table
            ' i.e. a document will have 0 or more groups

            Dim docGrpRel As DataRelation = New DataRelation("relDocumentGroup", _DocumentDataTable.Columns("ProjectId"), _GroupDataTable.Columns("ProjectId"))
            ' Nested makes WriteXml place each Group element inside its document element. The
            ' relation also creates a foreign key, so a Group row needs a ProjectId that
            ' exists in WriterPadDocument.
            docGrpRel.Nested = True
            _DocumentDataSet.Relations.Add(docGrpRel)

#End Region

#Region " Create Relation 'relGroupNode' "

            ' create relationship between Group table and Node table
            ' i.e. a group will have 0 or more nodes

            Dim grpNodeRel As DataRelation = New DataRelation("relGroupNode", _GroupDataTable.Columns("GroupId"), _NodeDataTable.Columns("GroupId"))
            ' As above, each Node is written inside its Group, and its GroupId must match an
            ' existing Group row.
            grpNodeRel.Nested = True
            _DocumentDataSet.Relations.Add(grpNodeRel)

#End Region

            _DocumentDataSet.DataSetName = "WriterPadDocumentData"
            _DocumentDataSet.AcceptChanges()


            If filePath.Length > 0 Then


#Region " If they want to open an existing WriterPad document, read it in, otherwise create a new one "

                ' This reads the data that SaveFile writes into the tables built above. Their
                ' inline schema is skipped, as reading it would add the same tables again.
                _DocumentDataSet.ReadXml(filePath, XmlReadMode.IgnoreSchema)
                ' XML of another kind reads no document row, which every property needs.
                If _DocumentDataTable.Rows.Count = 0 Then Throw New DataException(filePath & " holds no WriterPad project.")

#End Region

            Else

                ' # |  Title            |  Author            |  Description        | Created                        | Updated                       | LastSelectedNodeId
                Dim docDefaultRowData As String = "1|Untitled Document|Unknown Author|Default Document|" & Now.ToString & "|" & Now.ToString & "|" & "-1"
                ' Fields are split on "|" and matched to columns by position.
                ' "1|1|0|Section1|" gives GroupId 1, ProjectId 1, Index 0, Text "Section1",
                ' and Description "" from the trailing pipe. The date text must not contain
                ' "|", or every later field shifts.
                Dim grpDefaultRowData As String = "1|1|0|Section1|"
                Dim nodeDefaultRowData As String = "1|1|0|0|-1|Section1_Item1|Item1|"

                ' Parents are added before children because each child's foreign key must find
                ' its parent row.
                _DocumentDataTable.Rows.Add(docDefaultRowData.Split("|"c))
                _GroupDataTable.Rows.Add(grpDefaultRowData.Split("|"c))
                _NodeDataTable.Rows.Add(nodeDefaultRowData.Split("|"c))

            End If

            ' Both the loaded and the blank document start with no pending changes, so
            ' HasChanges is False.
            _DocumentDataSet.AcceptChanges()


        Catch ex As Exception

            Throw

        End Try

    End Sub

    Public Sub Save()

        Try

            ' Nothing is written to disk here. Rows are only marked unchanged, and only when
            ' the DataSet has changes.
            If _DocumentDataSet IsNot Nothing AndAlso _DocumentDataSet.HasChanges Then

                _DocumentDataSet.AcceptChanges()

            End If

        Catch ex As Exception

            Throw

        End Try

    End Sub

    Public Sub SaveFile()

        ' An empty path skips the whole branch below, so this overload writes no file.
        SaveFile("")

    End Sub

    Public Sub SaveFile(ByVal filepath As String)

        Try

            If filepath Is Nothing Then Throw New ArgumentNullException("filepath")

            If filepath.Length > 0 Then

                ' the user attempted to save the document with a new file name (i.e. save as)

                If _DocumentDataSet.HasChanges Then
                    ' Changes are accepted before writing. If WriteXml then throws, HasChanges
                    ' is already False, and FilePath and FileName keep their old values.
                    _DocumentDataSet.AcceptChanges()
                End If

                _DocumentDataSet.WriteXml(filepath, XmlWriteMode.WriteSchema)

                _FilePath = filepath
                _FileName = filepath.Substring(filepath.LastIndexOf("\") + 1)

            End If

        Catch ex As Exception

            Throw

        End Try

    End Sub

    Public Function Copy() As ProjectData

        Try

            ' The copy has its own DataSet and tables, so changing or disposing one project
            ' leaves the other as it was.
            Dim projectCopy As ProjectData = CType(Me.MemberwiseClone(), ProjectData)
            projectCopy.ProjectDataSet = _DocumentDataSet.Copy()
            projectCopy.DocumentDataTable = projectCopy.ProjectDataSet.Tables("WriterPadDocument")
            projectCopy.GroupDataTable = projectCopy.ProjectDataSet.Tables("Group")
            projectCopy.NodeDataTable = projectCopy.ProjectDataSet.Tables("Node")
            Return projectCopy

        Catch ex As Exception

            Throw

        End Try

    End Function

    Public Sub Clear()

        Try

            ' these calls clear all of the data in the dataset and dispose of its tables

            _DocumentDataSet.Relations.Clear()
            ' Going backwards clears Node, then Group, then WriterPadDocument, so child rows
            ' go before their parents.
            For index = ProjectDataSet.Tables.Count - 1 To 0 Step -1
                ProjectDataSet.Tables(index).Clear()
                ProjectDataSet.Tables(index).Dispose()
            Next

            _DocumentDataSet.Dispose()

            _FileName = ""
            _FilePath = ""

        Catch ex As Exception

            Throw

        End Try

    End Sub

    Private Function GetGroups() As List(Of GroupData)

        Try

            Dim groupDatas As New List(Of GroupData)

            ' Rows come in table order. The sort below sets the display order.
            For Each row As DataRow In GroupDataTable.Rows

                groupDatas.Add(New GroupData(Me, CType(row("GroupId"), Integer)))

            Next

            ' List.Sort is not stable, so groups with equal Index values may come back in any
            ' order.
            groupDatas.Sort(AddressOf CompareByIndex)

            Return groupDatas

        Catch ex As Exception

            Throw

        End Try

    End Function

    Private Shared Function CompareByIndex(ByVal group1 As GroupData, ByVal group2 As GroupData) As Integer

        Try

            ' This is an ascending sort, e.g. Index 0 sorts before Index 2.
            Return group1.Index.CompareTo(group2.Index)

        Catch ex As Exception

            Throw

        End Try

    End Function

#End Region

#Region " Public Enums "


    Public Enum FileAction As Integer

        [None] = -1
        [New] = 0
        [Template] = 1
        [Open] = 2
        [Save] = 3
        [SaveAs] = 4
        [Export] = 5

    End Enum

#End Region

End Class
