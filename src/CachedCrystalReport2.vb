Option Explicit On

Imports Microsoft.VisualBasic
Imports System.ComponentModel
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' The toolbox icon is looked up as a resource named report.bmp in the assembly that defines
''' ExportOptions.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(ExportOptions), "report.bmp")> _
Public Class CachedCrystalReport2
    Inherits Component
    Implements ICachedReport

    Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        Dim key As String = Nothing

        '
        ' The key is used to match the report instance in the cache. 
        ' The GetCustomizedCacheKey function should return a string that 
        ' is unique to this report instance.  If you don't want to do any 
        ' caching when the report is requested, simply return a unique
        ' string (i.e. a GUID string) so that a match in the cache never
        ' occurs.
        '
        ' If you want to cache this report instance, then create a string
        ' that uniquely identifies this instance of the report. For example, 
        ' if the report content depends on the value of a parameter 
        ' (i.e. the dept for which you are running the report) then 
        ' that value should be added to the string.
        ' 
        ' If the report does not depend on any external data, then the 
        ' name of the report is sufficient to uniquely identify the the instance.
        '

        Return key
    End Function

    ''' <summary>
    ''' Builds a new CrystalReport2 on every call; whether an instance is reused is left to the
    ''' cache.
    ''' </summary>
    Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
        Dim rpt As New CrystalReport2()
        ' Hands over this component's site so the report sits in the same container.
        rpt.Site = Me.Site
        Return rpt
    End Function

    ''' <summary>
    ''' Always True; the setter discards whatever is assigned.
    ''' </summary>
    Public Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Always False; the setter discards whatever is assigned.
    ''' </summary>
    Public Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Always the library's default timeout; a value set here has no effect.
    ''' </summary>
    Public Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As TimeSpan)
        End Set
    End Property
End Class
