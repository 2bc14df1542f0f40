''' <summary>
''' The device type codes held in layer 0 of LayoutData.DeviceIndex, which are also the positions
''' in LayoutData.Devices. GetDeviceType and CheckReference return them.
''' </summary>
Public Enum DeviceType
    Shunt = 0
    Signal2 = 2
    Signal3 = 4
    Signal4 = 6
    [Exit] = 8
    Track = 9
    Points = 10
    TrackSection = 11
    Misc = 12
    PointKey = 13
    MiscOP = 14
End Enum
