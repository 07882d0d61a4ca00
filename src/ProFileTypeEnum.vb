''' <summary>
''' Two integer values: MANUFAC is 0 and MACHINE is 1.
''' </summary>
Public Enum ProFileTypeEnum As Integer
   MANUFAC = 0
   MACHINE = 1
End Enum
