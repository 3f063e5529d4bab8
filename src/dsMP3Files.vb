''' <summary>
''' Typed DataSet of the files to convert: one table MP3Files, a row a file.
''' </summary>
Public Class dsMP3Files
    Inherits DataSet

    Private m_tblMP3Files As New MP3FilesDataTable

    Public Sub New()
        MyBase.New("dsMP3Files")
        Tables.Add(m_tblMP3Files)
    End Sub

    Public ReadOnly Property MP3Files() As MP3FilesDataTable
        Get
            Return m_tblMP3Files
        End Get
    End Property

    Public Class MP3FilesDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("MP3Files")
            For Each strColumn As String In New String() {"FullPath", "FileName", "Singer", "SongName", "Status", "QueueState", "LastErrorMessage"}
                Columns.Add(strColumn, GetType(String))
            Next
            Columns.Add("DateToSet", GetType(Date))
        End Sub

        Public Function NewMP3FilesRow() As MP3FilesRow
            Return CType(NewRow(), MP3FilesRow)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(MP3FilesRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New MP3FilesRow(builder)
        End Function
    End Class

    Public Class MP3FilesRow
        Inherits DataRow

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public Property FullPath() As String
            Get
                Return CStr(Me("FullPath"))
            End Get
            Set(ByVal Value As String)
                Me("FullPath") = Value
            End Set
        End Property

        Public Property FileName() As String
            Get
                Return CStr(Me("FileName"))
            End Get
            Set(ByVal Value As String)
                Me("FileName") = Value
            End Set
        End Property

        Public Property Singer() As String
            Get
                Return CStr(Me("Singer"))
            End Get
            Set(ByVal Value As String)
                Me("Singer") = Value
            End Set
        End Property

        Public Property SongName() As String
            Get
                Return CStr(Me("SongName"))
            End Get
            Set(ByVal Value As String)
                Me("SongName") = Value
            End Set
        End Property

        Public Property Status() As String
            Get
                Return CStr(Me("Status"))
            End Get
            Set(ByVal Value As String)
                Me("Status") = Value
            End Set
        End Property

        Public Property QueueState() As String
            Get
                Return CStr(Me("QueueState"))
            End Get
            Set(ByVal Value As String)
                Me("QueueState") = Value
            End Set
        End Property

        Public Property LastErrorMessage() As String
            Get
                Return CStr(Me("LastErrorMessage"))
            End Get
            Set(ByVal Value As String)
                Me("LastErrorMessage") = Value
            End Set
        End Property

        Public Property DateToSet() As Date
            Get
                Return CDate(Me("DateToSet"))
            End Get
            Set(ByVal Value As Date)
                Me("DateToSet") = Value
            End Set
        End Property
    End Class
End Class
