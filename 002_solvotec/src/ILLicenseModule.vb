' Declares an empty class that is compiled only when ILLICENSE is defined.
#If ILLICENSE Then

Friend Class ILLicenseModule
End Class

#End If
