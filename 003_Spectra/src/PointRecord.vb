''' <summary>
''' Plain record of one surveyed point with public fields and no logic: labels and method text,
''' coordinate deltas, satellite count, DOP values, RMS, and geographic and grid positions.
''' </summary>
Public Class PointRecord
    Public ID As String
    Public Name As String
    Public Code As String
    Public TimeStamp As String
    Public Classification As String
    Public SurveyMethod As String
    Public Method As String
    Public DeltaX As Double
    Public DeltaY As Double
    Public DeltaZ As Double
    Public NumberOfSatellites As Integer
    Public RelativeDOPs As Boolean
    Public PDOP As Double
    Public HDOP As Double
    Public VDOP As Double
    Public RMS As Double
    Public Latitude As Double
    Public Longitude As Double
    Public Height As Double
    Public North As Double
    Public East As Double
    Public Elevation As Double
End Class
