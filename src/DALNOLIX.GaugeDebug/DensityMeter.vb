''' <summary>
''' Holds one density reading: meter height, density value, their status codes, measurement time and
''' a reference density.
''' </summary>
Public Class DensityMeter
    Public Property mMeterHeight As Double
    Public Property mDensityValue As Double
    Public mDensityValueStatus As Char
    Public mMeterHeightStatus1 As Byte
    Public mMeterHeightStatus2 As Byte
    Public mMeasureTime As Date
    Public Property mRefDensity As Double

End Class
