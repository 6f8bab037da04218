' Stand-in written for this project: replaces the CrystalDecisions.Shared types of Crystal Reports that the program uses.
Namespace CrystalDecisions.Shared
    Public Enum SortDirection
        AscendingOrder
        DescendingOrder
    End Enum

    ''' <summary>
    ''' Only three of Crystal Reports' export formats are defined here, unlike Crystal Reports,
    ''' which has more, such as Excel.
    ''' </summary>
    Public Enum ExportFormatType
        NoFormat
        WordForWindows
        PortableDocFormat
    End Enum

    Public Enum ExportDestinationType
        NoDestination
        DiskFile
    End Enum

    Public Class ConnectionInfo
        Public Property ServerName As String = ""
        Public Property DatabaseName As String = ""
        Public Property UserID As String = ""
        Public Property Password As String = ""
    End Class

    Public Class TableLogOnInfo
        Public Property TableName As String = ""
        Public Property ConnectionInfo As New ConnectionInfo
    End Class

    Public Class DiskFileDestinationOptions
        Public Property DiskFileName As String = ""
    End Class

    Public Class ExportOptions
        Public Property ExportFormatType As ExportFormatType
        Public Property ExportDestinationType As ExportDestinationType
        Public Property ExportDestinationOptions As Object

        Public Shared Function CreateDiskFileDestinationOptions() As DiskFileDestinationOptions
            Return New DiskFileDestinationOptions
        End Function
    End Class
End Namespace
