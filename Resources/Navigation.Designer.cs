namespace Resources {
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    public class Navigation {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")]
        internal Navigation() {
        }
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        public static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("Resources.Navigation", typeof(Navigation).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        public static global::System.Globalization.CultureInfo Culture {
            get {
                return resourceCulture;
            }
            set {
                resourceCulture = value;
            }
        }
        
        public static string Acc1 {
            get {
                return ResourceManager.GetString("Acc1", resourceCulture);
            }
        }
        
        public static string Adressbuch {
            get {
                return ResourceManager.GetString("Adressbuch", resourceCulture);
            }
        }
        
        public static string Cluster {
            get {
                return ResourceManager.GetString("Cluster", resourceCulture);
            }
        }
        
        public static string Collaboration {
            get {
                return ResourceManager.GetString("Collaboration", resourceCulture);
            }
        }
        
        public static string Connectors {
            get {
                return ResourceManager.GetString("Connectors", resourceCulture);
            }
        }
        
        public static string Empfaenger {
            get {
                return ResourceManager.GetString("Empfaenger", resourceCulture);
            }
        }
        
        public static string EmpfaengerNummer {
            get {
                return ResourceManager.GetString("EmpfaengerNummer", resourceCulture);
            }
        }
        
        public static string Empfangen {
            get {
                return ResourceManager.GetString("Empfangen", resourceCulture);
            }
        }
        
        public static string FaxAbruf {
            get {
                return ResourceManager.GetString("FaxAbruf", resourceCulture);
            }
        }
        
        public static string Fehlerbericht {
            get {
                return ResourceManager.GetString("Fehlerbericht", resourceCulture);
            }
        }
        
        public static string Fehlgeschlagen {
            get {
                return ResourceManager.GetString("Fehlgeschlagen", resourceCulture);
            }
        }
        
        public static string Gesendet {
            get {
                return ResourceManager.GetString("Gesendet", resourceCulture);
            }
        }
        
        public static string Hardware {
            get {
                return ResourceManager.GetString("Hardware", resourceCulture);
            }
        }
        
        public static string Headline {
            get {
                return ResourceManager.GetString("Headline", resourceCulture);
            }
        }
        
        public static string Konten {
            get {
                return ResourceManager.GetString("Konten", resourceCulture);
            }
        }
        
        public static string Log_und_Archivierung {
            get {
                return ResourceManager.GetString("Log_und_Archivierung", resourceCulture);
            }
        }
        
        public static string Mail2Fax {
            get {
                return ResourceManager.GetString("Mail2Fax", resourceCulture);
            }
        }
        
        public static string Registrierung {
            get {
                return ResourceManager.GetString("Registrierung", resourceCulture);
            }
        }
        
        public static string Reporting {
            get {
                return ResourceManager.GetString("Reporting", resourceCulture);
            }
        }
        
        public static string Routing {
            get {
                return ResourceManager.GetString("Routing", resourceCulture);
            }
        }
        
        public static string Sender {
            get {
                return ResourceManager.GetString("Sender", resourceCulture);
            }
        }
        
        public static string Senderkennung {
            get {
                return ResourceManager.GetString("Senderkennung", resourceCulture);
            }
        }
        
        public static string Server {
            get {
                return ResourceManager.GetString("Server", resourceCulture);
            }
        }
        
        public static string Services {
            get {
                return ResourceManager.GetString("Services", resourceCulture);
            }
        }
        
        public static string Statistik {
            get {
                return ResourceManager.GetString("Statistik", resourceCulture);
            }
        }
        
        public static string Support {
            get {
                return ResourceManager.GetString("Support", resourceCulture);
            }
        }
        
        public static string SupportForum {
            get {
                return ResourceManager.GetString("SupportForum", resourceCulture);
            }
        }
        
        public static string LanmetorFaxInfo {
            get {
                return ResourceManager.GetString("LanmetorFaxInfo", resourceCulture);
            }
        }
        
        public static string LanmetorFaxServerWebadmin {
            get {
                return ResourceManager.GetString("LanmetorFaxServerWebadmin", resourceCulture);
            }
        }
        
        public static string Warteschlange {
            get {
                return ResourceManager.GetString("Warteschlange", resourceCulture);
            }
        }
        
        public static string Weiterleitung {
            get {
                return ResourceManager.GetString("Weiterleitung", resourceCulture);
            }
        }
    }
}
