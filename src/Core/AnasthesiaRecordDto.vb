Namespace Cylaza.Mediware.CAS.Core

    ' One anaesthesia record, as the record page saves it.
    Public Class AnasthesiaRecordDto
        Public Property DO_CODE As String
        Public Property PT_NO As String
        Public Property IP_NO As String
        Public Property OPIP As String
        Public Property VSC_SLNO As String
        Public Property DP_CODE As String
        Public Property US_CODE As String
        ''' <summary>
        ''' GetAnaesthesiaRecord and GetAnaesthesiaRecordDate order on AN_DATE, then on AN_CODE, so
        ''' the newest record by this date comes first.
        ''' </summary>
        Public Property AN_DATE As Date
        Public Property ORNO As String
        Public Property NPOSTATUS As String
        Public Property PHSTATUS As String
        Public Property AN_TIMEFROM As Date
        Public Property AN_TIMETO As Date
        Public Property INCISION As String
        Public Property ECG As String
        Public Property NIBP As String
        Public Property ARTBP As String
        Public Property PULSE As String
        Public Property PNS As String
        Public Property VENTILATOR As String
        Public Property TIDALVOLUME As String
        Public Property FREQUENCY As String
        Public Property PO_CODE As Long
        Public Property FLUIDS As String
        Public Property TORNIQUET As String
        Public Property LARYNGOSCOPY As String
        Public Property AIRWAY_PACK As String
        Public Property REGIONAL_DETAILS As String
        Public Property BLOODLOSS As String
        Public Property DURSURGERY As String
        Public Property DURANAESTHASIA As String
        Public Property SPECIALINSTRUCT As String
        Public Property INTRAOP_INVEST As String
        Public Property INTRAOP_COURSE As String
        ''' <summary>
        ''' The preview shows each unit after its value with one space between them, for example
        ''' DURSURGERY "90" and unit "Minutes" as "90 Minutes".
        ''' </summary>
        Public Property DURSURGERY_UNIT As String
        Public Property DURANAESTHASIA_UNIT As String
        Public Property BLOOD_UNIT As String
        Public Property AN_MEDICINE As String
    End Class

End Namespace
