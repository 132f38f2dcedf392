''' <summary>
''' Holds the server connection, reload timing, transmission, SMTP and maintenance-time settings as
''' plain public fields with no behavior; nothing here sets defaults or checks ranges, so unset
''' fields keep Nothing, 0 or False.
''' </summary>
Public Class config
    Public server As String
    Public username As String
    Public password As String
    Public database As String
    Public ReloadingTimeThorough As Integer
    Public ReloadingTimeShallow As Integer
    Public servertype As String
    Public RetransmitAlways As Boolean
    Public TransmissionBuffer As Integer
    Public CompressionEnabled As Boolean
    Public SMTPServer As String
    Public SMTPOutboundEmail As String
    Public SMTPAuthenticate As Boolean
    Public SMTPUsername As String
    Public SMTPPassword As String
    Public SMTPEnabled As Boolean
    Public MaintenanceHour As Integer
    Public MaintenanceMinute As Integer


End Class
