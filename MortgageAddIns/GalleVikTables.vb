''' <summary>
''' Positions of the tables in the data set that GetTemplateInformation returns; table 1 lists the
''' application's files (ApplicationFileID, FileName).
''' </summary>
Public Enum GalleVikTables
    ApplicationFiles = 1
End Enum
