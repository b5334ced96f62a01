''' <summary>Tests that share PublicVar's connection and the forms run one at a time.</summary>
<CollectionDefinition("Database", DisableParallelization:=True)>
Public Class DatabaseCollection
End Class
