' One test class at a time, so no two classes load the program's types on separate threads:
' Mono's class loader crashed now and then when several threads did so on a cold start.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Tests that share PublicVar's connection and the forms run one at a time.</summary>
<CollectionDefinition("Database", DisableParallelization:=True)>
Public Class DatabaseCollection
End Class
