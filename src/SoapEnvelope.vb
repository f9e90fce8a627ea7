''' <summary>
''' Models a SOAP envelope as a chain of plain classes: SoapEnvelope holds a SoapBody, which holds a
''' SoapFault carrying four strings. Reaching a fault's text means walking Body then Fault, and
''' either link can be Nothing because no constructor creates them, so each step needs a null check.
''' </summary>
Public Class SoapEnvelope
    Public Property Body() As SoapBody
        Get
            Return m_Body
        End Get
        Set(ByVal value As SoapBody)
            m_Body = value
        End Set
    End Property
    Private m_Body As SoapBody
End Class

Public Class SoapBody
    Public Property Fault() As SoapFault
        Get
            Return m_Fault
        End Get
        Set(ByVal value As SoapFault)
            m_Fault = value
        End Set
    End Property
    ''' <summary>
    ''' Stays Nothing unless assigned, so a body without a fault reads as Fault being Nothing.
    ''' </summary>
    Private m_Fault As SoapFault
End Class

Public Class SoapFault
    Public Property FaultCode() As String
        Get
            Return m_FaultCode
        End Get
        Set(ByVal value As String)
            m_FaultCode = value
        End Set
    End Property
    Private m_FaultCode As String
    Public Property FaultString() As String
        Get
            Return m_FaultString
        End Get
        Set(ByVal value As String)
            m_FaultString = value
        End Set
    End Property
    Private m_FaultString As String
    Public Property FaultActor() As String
        Get
            Return m_FaultActor
        End Get
        Set(ByVal value As String)
            m_FaultActor = value
        End Set
    End Property
    Private m_FaultActor As String
    ''' <summary>
    ''' Detail is kept as one flat string, so any nested structure is not modeled here.
    ''' </summary>
    Public Property Detail() As String
        Get
            Return m_Detail
        End Get
        Set(ByVal value As String)
            m_Detail = value
        End Set
    End Property
    Private m_Detail As String
End Class
