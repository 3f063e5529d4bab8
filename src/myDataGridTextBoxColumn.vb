Option Strict On
Option Explicit On 

Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports System.Data.SqlTypes

''' <summary>
''' DataGrid text box column that adds a separate name string; drawing and editing all come from
''' DataGridTextBoxColumn.
''' </summary>
Public Class myDataGridTextBoxColumn
    Inherits System.Windows.Forms.DataGridTextBoxColumn

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub


    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only the container is released here, and only on explicit disposal; the base call runs
        ' in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.Container

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

    ''' <summary>
    ''' Nothing until DataGridTextBoxColumnName is set; it is kept apart from the column's
    ''' MappingName and HeaderText.
    ''' </summary>
    Private strDataGridTextBoxColumnName As String
    Public Property DataGridTextBoxColumnName() As String
        Get
            Return strDataGridTextBoxColumnName
        End Get
        Set(ByVal Value As String)
            strDataGridTextBoxColumnName = Value
        End Set
    End Property

#End Region

End Class
