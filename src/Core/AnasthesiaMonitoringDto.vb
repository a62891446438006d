Namespace Cylaza.Mediware.CAS.Core

    ' One intra-operative monitoring entry of an anaesthesia record.
    Public Class AnasthesiaMonitoringDto
        ''' <summary>
        ''' SaveAnasthesiaMonitoring saves TimeFrom through TORNIQUET, in this order, to the columns
        ''' of MonitoringColumns. A new reading is saved only when it is added to that list and to
        ''' the values array at the same position.
        ''' </summary>
        Public Property AN_CODE As Long
        Public Property Slno As Long
        Public Property TimeFrom As Date
        Public Property TimeTo As Date
        Public Property Medication As String
        Public Property INCISION As String
        Public Property CLOSURE As String
        Public Property ECG As String
        Public Property NIBP As String
        Public Property ARTBP As String
        Public Property PULSE As String
        Public Property PNS As String
        Public Property VENTILATOR As String
        Public Property TIDALVOLUME As String
        ''' <summary>
        ''' This is stored as a number in AMN_URINE. The tests save "12.5" and read "12.5" back.
        ''' </summary>
        Public Property URINE As Double
        Public Property FREQUENCY As String
        Public Property PO_CODE As Long
        Public Property FLUIDS As String
        Public Property TORNIQUET As String
    End Class

End Namespace
