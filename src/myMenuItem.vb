Option Strict On
Option Explicit On 

Imports System.ComponentModel

''' <summary>
''' Menu item that adds a separate name string; everything else comes from MenuItem unchanged.
''' </summary>
Public Class myMenuItem
Inherits System.Windows.Forms.MenuItem

#Region " Windows Form Designer generated code "

	Public Sub New()
		MyBase.New()
        'This call is required by the Windows Form Designer.
		InitializeComponent()
        'Add any initialization after the InitializeComponent() call
	End Sub

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
    ''' Nothing until MenuItemName is set, because nothing in this class assigns it.
    ''' </summary>
    Private strMenuItemName As String
    Public Property MenuItemName() As String
        Get
            Return strMenuItemName
        End Get
        Set(ByVal Value As String)
            strMenuItemName = Value
        End Set
    End Property

#End Region

End Class
