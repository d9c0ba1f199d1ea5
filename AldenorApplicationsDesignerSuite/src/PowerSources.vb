''' <summary>
''' Power sources of an actuator. Each value is the bit position of that source in a part's
''' ActuatorPowerSourceFlags (bit 0 is not used).
''' </summary>
Public Enum PowerSources
  Pneumatic = 1
  VDC12 = 2
  VDC12_Or_VAC24 = 3
  VDC24 = 4
  VDC24_Or_VAC24 = 5
  VAC110 = 6
  VAC120 = 7
  VAC208 = 8
  VAC220 = 9
  VAC230 = 10
  VAC240 = 11
End Enum
