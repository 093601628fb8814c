Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports System.Data.OleDb.OleDbConnection
Imports System.ComponentModel
Imports Microsoft.Reporting
Imports Microsoft.Reporting.WinForms


Partial Public Class Obreza
    Inherits System.Windows.Forms.Form

#Region "Class Level declarations"
    'True while the form's Load handler runs.

    Dim FormLoading As Boolean = False

    'The header text  in Report Dialog Box to display the default message
    'to be displayed in the header of the report.
    Dim Header As String = "Header Test"

    'Used for tracking the current user.
    Dim sUserName As String = "DemoUser"

    'Used for tracking previously used searchparameters and databases for modifying any database
    Dim SearchParameters As String = ""

    Dim AutoCompleteBool As Boolean = False


    Dim dtSearchMonths As New DataTable

#End Region
#Region "Global variables in Merge Option "
    Dim ItemBool As Boolean = False
    Dim ITCBool As Boolean = False
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is still disposed if disposing the components
        ' throws.
        Try
            ' Owned components are released only on an explicit Dispose call, not from the
            ' finalizer, and only if the container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private textChange As Boolean = False
    Private prodChange As Boolean = False

    ''' <summary>
    ''' Field initializers run before InitializeComponent, so this instance exists before any
    ''' control.
    ''' </summary>
    Private fnw As New frmNewWindow

#Region "Form Level Variables"


    Dim _dbname As New List(Of String), _MissingFilesList As New List(Of String),
        _summaryShown As Integer = 1, _yearlist As New List(Of String), _monthlist As New List(Of String)

#End Region


    Dim dgv As New List(Of DataGridView)


#Region " Country And Product Tab Level Variables"

    Dim listCollection As New Collection
    ''' <summary>
    ''' Each of the six variables gets its own new list; they do not share one instance.
    ''' </summary>
    Dim list1, list2, list3, list4, list5, list6 As New List(Of String)


#End Region


#Region "Dynamic country Addition"

    Dim printRow As Integer = 0, mcol As Integer = 0

#End Region


End Class
