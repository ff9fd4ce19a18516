Namespace Backuplib : Friend Module BackuplibModule : End Module : End Namespace
