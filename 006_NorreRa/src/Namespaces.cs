// Namespaces that the library and its callers (launcher, BelroRa) import but take no type from.
// A namespace exists in an assembly only through a type declared in it: one internal marker each.
namespace NorreRa.Log { internal static class NamespaceMarker { } }
namespace NorreRa.Login { internal static class NamespaceMarker { } }
namespace NorreRa.Resource { internal static class NamespaceMarker { } }
namespace NorreRa.Resource.Win { internal static class NamespaceMarker { } }
namespace NorreRa.MessageBx { internal static class NamespaceMarker { } }
namespace NorreRa.SystemCtrl { internal static class NamespaceMarker { } }
namespace NorreRa.Data.ObjectShare { internal static class NamespaceMarker { } }
namespace NorreRa.Data.Profile { internal static class NamespaceMarker { } }
namespace NorreRa.Properties.Excute { internal static class NamespaceMarker { } }
namespace NorreRa.Properties.Object { internal static class NamespaceMarker { } }
namespace NorreRa.Properties.Argument { internal static class NamespaceMarker { } }
namespace NorreRa.Properties.Archive { internal static class NamespaceMarker { } }
namespace NorreRa.ComVar { internal static class NamespaceMarker { } }
namespace NorreRa.Dlg { internal static class NamespaceMarker { } }
namespace NorreRa.FileCtrl { internal static class NamespaceMarker { } }
namespace NorreRa.LicenseIO { internal static class NamespaceMarker { } }
namespace NorreRa.Rmi { internal static class NamespaceMarker { } }
namespace NorreRa.Exec { internal static class NamespaceMarker { } }
namespace NorreRa.ArgsAccess.Builder { internal static class NamespaceMarker { } }
namespace NorreRa.EllerenTrace { internal static class NamespaceMarker { } }
