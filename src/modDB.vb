''' <summary>
''' Builds the path of each job's XML data file inside the shared DATAPATH folder.
''' </summary>
Module modDB
    Public Function JobXMLFile(ByVal JobID As String) As String
        Return IO.Path.Combine(DATAPATH, "JOB_" & JobID & "_data.xml")
    End Function

End Module
