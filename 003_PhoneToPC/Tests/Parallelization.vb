' The test classes run one at a time: Mono's drawing libraries (libgdiplus with fontconfig) are not
' thread-safe, and windows built on two threads at once can abort the process.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
