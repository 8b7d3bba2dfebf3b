#Region "Using Statements"

Imports System.IO   'Import IO
Imports System.Text    'Import Text
Imports System.Runtime.InteropServices  'Import InteropServices
Imports System.Threading     'Import threading
Imports System.Timers     'Import timers
Imports PureComponents.Navigator    'Import PureComponents.Navigator
Imports PureComponents.ActionSet.Items 'Import Ribbon Menu Items
Imports PureComponents.ActionSet.RibbonUI

#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RibbonForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents WordCountRibbonTextBox As PureComponents.ActionSet.RibbonUI.RibbonTextBox

#Region "Class level variables"

    Private _textIndent As Integer
    Private _includeHeaders As Boolean
    Private _projectData As ProjectData
    Private _appChanged As Boolean
    Private _groupChanged As Boolean
    Private _nodeChanged As Boolean
    Private _contentChanged As Boolean
    Private _groupDeleted As Boolean
    Private _nodeDeleted As Boolean
    Private _mouseDown As Boolean
    Private _dragDropHandled As Boolean
    ''' <summary>
    ''' _clickedGroup has no value until it is set, so any code that reads it has to cope with
    ''' Nothing.
    ''' </summary>
    Private _clickedGroup As PureComponents.Navigator.Group

    ''' <summary>
    ''' _selectedNode and _mruManager likewise start as Nothing.
    ''' </summary>
    Private _selectedNode As PureComponents.Navigator.Node
    Private _mruManager As MRUManager
    ''' <summary>
    ''' The first character of the next page to print; each print starts it at 0.
    ''' </summary>
    Private _printFrom As Integer

#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure MyBase.Dispose still runs if disposing the component
        ' container throws, so the form's own handle and child controls are released either way.
        Try
            ' The container is only disposed when disposing is True, meaning an explicit Dispose
            ' call. On the finalizer path (False) other managed objects may already be finalized
            ' and must not be touched. The container stays Nothing when the designer has placed no
            ' component that needs one, so the Nothing check is required.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base form is disposed last, after the components it owns, and for both values of
            ' disposing.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
