' The server tests share port 60000 and the config beside ServerSecurity.exe.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
