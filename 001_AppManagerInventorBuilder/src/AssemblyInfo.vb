' The assembly's attributes, taken from VersionInfo so that editing it there moves them.
<Assembly: AssemblyVersion(VersionInfo.AssemblyVersion)>
<Assembly: AssemblyCopyright(VersionInfo.CopyRightFrom1996)>
<Assembly: InternalsVisibleTo("AppManagerInventorBuilder.Tests")>
