''' <summary>
''' Holds install height, another install value, and current and later readings; mInstallHeight and
''' mValue simply read and write the public fields _InstallHeight and _Value.
''' </summary>
Public Class TemperatureMeter
    Public _InstallHeight As Double
    Public mInstallMI As Double
    Public _Value As Double
    Public mLaterValue As Double

    Public Property mInstallHeight As Double
        Get
            Return _InstallHeight
        End Get
        Set(ByVal value As Double)
            _InstallHeight = value
        End Set
    End Property

    Public Property mValue As Double
        Get
            Return _Value
        End Get
        Set(ByVal value As Double)
            _Value = value
        End Set
    End Property
End Class
