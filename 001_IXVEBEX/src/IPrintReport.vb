''' <summary>
''' Each event passes the raising IPrintReport as sender. One handler can therefore serve several
''' reports and tell them apart, and the sender also carries LastException.
''' </summary>
Public Interface IPrintReport

#Region " EventArgs "

#End Region

#Region " Enumerazioni "

#End Region

#Region " Eventhandlers "

    ''' <summary>
    ''' Start Report Event Handler
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="LastException"></param>
    Event StartReport(ByVal sender As IPrintReport, LastException As Exception)


    ''' <summary>
    ''' Stop Report Event Handler
    ''' </summary>
    Event StopReport(ByVal sender As IPrintReport, LastException As Exception)


    ''' <summary>
    ''' ECDone Event Handler
    ''' </summary>
    Event ECDone(ByVal sender As IPrintReport, LastException As Exception, numEC As Integer, totNumEC As Integer)

#End Region

End Interface
