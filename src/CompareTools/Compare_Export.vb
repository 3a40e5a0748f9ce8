Namespace CompareTools
Public Class Compare_Export

    ' task 4689
    'while iterating through the vals struct there is a chance that a parameter graphed in the results is not in the model or current permissions.
    'In this case we detect the param from the resulting data and create a Parameter instance with it
    'In the object we store Units and Displayed
    'Units remains to be the magnitude coefficient and the & SI unit i.e "100ns" so we do not break the excel export
    'displayed is set as false

    ' The Model class is designed to hold all the information from our pdf and spreadsheet definition file, 
    ' as well as the data itself (both parameter and graph data)
    Public Class Model
        Public Property FileName As String
        Public Property OriginalFilePath As String 'To store the file path of the rawz files to export information like GraphValueLimits or GraphScalingType

        Public Property Graphs As New Dictionary(Of String, Graph) 'Dictionary graph name to graph data 

        ''' <summary>
        ''' Two-level lookup: each Parameter carries its own per-block values in its Data
        ''' dictionary.
        ''' </summary>
        Public Property ParameterData As New Dictionary(Of String, Dictionary(Of String, Parameter)) 'Dictionary parameter name to data

        Public Property Lists As New Dictionary(Of String, List(Of String)) ' Dictionary list  name to data

        Public Property ExportLog As New List(Of String)

        ''' <summary>
        ''' All collections are created at declaration, so a new Model starts with empty
        ''' collections, not Nothing.
        ''' </summary>
        Public Sub New()

        End Sub


        Public Class Graph

            Public Property GraphListItemName As String ' name of graph in graph listing on left hand side i.e. list-based-Sx/Tx-Graph
            Public Property GraphListItemNumber As Integer 'number in list
            Public Property Traces As New Dictionary(Of String, TraceInfo)
            Sub New()

            End Sub

            Public Class TraceInfo
                Public Property GraphSeriesNumber As Integer
                Public Property LegendName As String
                Public Property XAxisTitle As String
                Public Property XAxisParameter As String ' just the param name
                Public Property XAxisUnit As String ' just the unit
                Public Property YAxisTitle As String
                Public Property YAxisParameter As String ' just the param name
                Public Property YAxisUnit As String ' just the unit

                ''' <summary>
                ''' Starts at positive infinity so the first value compared always becomes the
                ''' minimum; if no values are compared, YMin stays above YMax.
                ''' </summary>
                Public Property YMin As Single = Single.PositiveInfinity
                Public Property YMax As Single = Single.NegativeInfinity
                ''' <summary>
                ''' Not derived from YMin and YMax in this class; stays 0 until assigned.
                ''' </summary>
                Public Property YRange As Single

                ''' <summary>
                ''' Same as YMin: XMin stays positive infinity and XMax negative infinity until
                ''' values are compared.
                ''' </summary>
                Public Property XMin As Single = Single.PositiveInfinity
                Public Property XMax As Single = Single.NegativeInfinity
                ''' <summary>
                ''' Not derived from XMin and XMax in this class; stays 0 until assigned.
                ''' </summary>
                Public Property XRange As Single

                Public Property DataFile As String
            End Class

            ' could possibly eliminate this class
            ' and just use a datatable for the traceData
            Public Class TraceData
                Public Property Data() As System.Drawing.PointF()
            End Class


        End Class


        Public Class Parameter
            Public Sub New(ByVal ID_new As Integer, ByVal Name_new As String, ByVal DataType_new As String, ByVal Displayed_new As Boolean, ByVal Units_new As String)
                ID = ID_new
                Name = Name_new
                DataType = DataType_new
                ' Always created here, so a new Parameter never has Data as Nothing; values are
                ' keyed by block name.
                Data = New Dictionary(Of String, String) 'initializing
                Displayed = Displayed_new
                Units = Units_new
            End Sub

            Public Property ID As Integer
            Public Property Name As String
            Public Property Data As Dictionary(Of String, String) '(Of block name, data (KeyValue))

            Public Property DataType As String
            Public Property Displayed As Boolean
            Public Property Units As String
        End Class
    End Class

    Public ReadOnly Property DataModelVersion As New System.Version(1, 0, 0, 0)
    Public Property OriginalResultDirectory As String ' dir path of the assembly
    Public Property Application As String ' eg "Sx/Tx"
    Public Property ApplicationVersion As System.Version
    Public Property DateTime As Date

    ' Stores any iterate/batch process errors, to be
    ' output in a results file
    Public Property BatchErrors As New List(Of String)


    ''' <summary>
    ''' Keyed by model name, so two models with the same name cannot both be stored.
    ''' </summary>
    Public Property Models As New Dictionary(Of String, Model) ' Dictionary model name to model

    '' Task 4454
    Public Property ExportFolderName As String
End Class
End Namespace
