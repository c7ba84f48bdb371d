''' <summary>
''' A local TV channel file (XML): one CanauxTVDt row per channel, row index = channel - 2, then the
''' option rows. NTSC and PAL B/G files fill ImageDsp, Tag and TooltipText; PAL I and SECAM L files
''' fill Uplink, Disabled and Description. Reading an empty cell throws, as a typed row does.
''' </summary>
Public Class CanauxTVDataSet
    Inherits DataSet

    ''' <summary>
    ''' The single typed table. It is created in the constructor and registered in Tables under the
    ''' name CanauxTVDt, which is how a loaded file's rows find it.
    ''' </summary>
    Private ReadOnly mCanauxTVDt As CanauxTVDtDataTable

    Public Sub New()
        DataSetName = "CanauxTVDataSet"
        mCanauxTVDt = New CanauxTVDtDataTable()
        Tables.Add(mCanauxTVDt)
    End Sub

    Public ReadOnly Property CanauxTVDt As CanauxTVDtDataTable
        Get
            Return mCanauxTVDt
        End Get
    End Property

    Public Class CanauxTVDtDataTable
        Inherits TypedTableBase(Of CanauxTVDtRow)

        Public Sub New()
            TableName = "CanauxTVDt"
            ' Columns are typed, so values in a loaded file are converted to Boolean, Integer or
            ' String as they are read in.
            Columns.Add("ImageDsp", GetType(Boolean))
            Columns.Add("Tag", GetType(Integer))
            Columns.Add("TooltipText", GetType(String))
            Columns.Add("Uplink", GetType(Boolean))
            ' Disabled is an Integer column, not a Boolean.
            Columns.Add("Disabled", GetType(Integer))
            Columns.Add("Description", GetType(String))
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As CanauxTVDtRow
            Get
                ' The cast holds because NewRowFromBuilder makes every row of this table a
                ' CanauxTVDtRow.
                Return CType(Rows(index), CanauxTVDtRow)
            End Get
        End Property

        ''' <summary>
        ''' CreateInstance and NewRowFromBuilder make DataTable's own copying and row creation
        ''' produce this typed table and its typed rows, not plain DataTable and DataRow objects.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New CanauxTVDtDataTable()
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New CanauxTVDtRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(CanauxTVDtRow)
        End Function
    End Class

    Public Class CanauxTVDtRow
        Inherits DataRow

        ''' <summary>
        ''' Rows are created only by the table through NewRowFromBuilder, hence the Friend
        ''' constructor.
        ''' </summary>
        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public ReadOnly Property ImageDsp As Boolean
            Get
                Return CBool(Me("ImageDsp"))
            End Get
        End Property

        Public ReadOnly Property Tag As Integer
            Get
                Return CInt(Me("Tag"))
            End Get
        End Property

        Public ReadOnly Property TooltipText As String
            Get
                Return CStr(Me("TooltipText"))
            End Get
        End Property

        Public ReadOnly Property Uplink As Boolean
            Get
                Return CBool(Me("Uplink"))
            End Get
        End Property

        Public ReadOnly Property Disabled As Integer
            Get
                Return CInt(Me("Disabled"))
            End Get
        End Property

        Public ReadOnly Property Description As String
            Get
                Return CStr(Me("Description"))
            End Get
        End Property
    End Class

End Class
