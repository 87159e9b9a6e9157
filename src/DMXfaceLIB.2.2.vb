Partial Module DMXfaceLIB

End Module
