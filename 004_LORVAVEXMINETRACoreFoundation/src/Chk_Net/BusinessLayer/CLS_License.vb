Namespace Chk_Net.BusinessLayer

    ''' <summary>
    ''' The licence object the project forms of Chk_Net hold (xCNC180010,
    ''' CreateProjectXtraUserControl). The licence's data and every decision about it come from
    ''' the licence service, through CLS_LicenseServiceProxy.
    ''' </summary>
    Public Class CLS_License
    End Class

End Namespace
