namespace SellaVia.My.Resources
{
    using Microsoft.VisualBasic;
    using Microsoft.VisualBasic.CompilerServices;
    using System.ComponentModel;
    using System.Diagnostics;
    using System.Runtime.CompilerServices;
    using System.Resources;
    /// <summary>
    ///  Strongly-typed and parameterized string resources.
    ///</summary>
    [
        global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),
         DebuggerNonUserCode(), StandardModule(), HideModuleName()]
    internal sealed class Resources
    {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        /// <summary>
        ///  Returns the cached ResourceManager instance used by this class.
        ///</summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (object.ReferenceEquals(resourceMan, null))
                {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("SellaVia.Resources", typeof(Resources).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        /// <summary>
        ///  Overrides the current threads CurrentUICulture property for all
        ///  resource lookups using this strongly typed resource class.
        ///</summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        internal static global::System.Globalization.CultureInfo Culture
        {
            get
            {
                return resourceCulture;
            }
            set
            {
                resourceCulture = value;
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Alle Dateien.
        ///</summary>
        internal static string AllFiles
        {
            get
            {
                return ResourceManager.GetString("AllFiles", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to An Open Bracket was not closed properly..
        ///</summary>
        internal static string AnOpenBracketWasNotClosedProperly
        {
            get
            {
                return ResourceManager.GetString("AnOpenBracketWasNotClosedProperly", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to {0} (Stand: {1:dd.MM.yyyy}).
        ///</summary>
        internal static string DateText
        {
            get
            {
                return ResourceManager.GetString("DateText", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Zeichnungserstellung.
        ///</summary>
        internal static string Development
        {
            get
            {
                return ResourceManager.GetString("Development", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized resource of type System.Drawing.Bitmap.
        ///</summary>
        internal static System.Drawing.Bitmap Dalnono_Icon
        {
            get
            {
                object obj = ResourceManager.GetObject("Dalnono_Icon", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///  Looks up a localized resource of type System.Drawing.Bitmap.
        ///</summary>
        internal static System.Drawing.Bitmap Dalnono_Logo
        {
            get
            {
                object obj = ResourceManager.GetObject("Dalnono_Logo", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///  Looks up a localized string with the company name.
        ///</summary>
        internal static string DALNONOCompany
        {
            get
            {
                return ResourceManager.GetString("DALNONOCompany", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized resource of type System.Drawing.Bitmap.
        ///</summary>
        internal static System.Drawing.Bitmap Imagine_Model_Make_Meldator
        {
            get
            {
                object obj = ResourceManager.GetObject("Imagine_Model_Make_Meldator", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Fehler.
        ///</summary>
        internal static string IsError
        {
            get
            {
                return ResourceManager.GetString("IsError", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized resource of type System.Drawing.Icon.
        ///</summary>
        internal static System.Drawing.Icon Meldator_L_Tuna_weiß
        {
            get
            {
                object obj = ResourceManager.GetObject("Meldator_L_Tuna_weiß", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Varianten können nicht aktualisiert oder gesendet werden, da kein E-Mail-Programm installiert ist..
        ///</summary>
        internal static string Msg_NoEmailClient_0
        {
            get
            {
                return ResourceManager.GetString("Msg_NoEmailClient_0", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Erzeugen Sie bitte einen Fehlerbericht mit dem Button Fehler erzeugen, protokollieren Sie die Aktion auf der grafischen Oberfläche und  
        ///senden Sie den Fehlerbericht an den Support.
        ///</summary>
        internal static string Msg_NoEmailClient_1
        {
            get
            {
                return ResourceManager.GetString("Msg_NoEmailClient_1", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to SellaVia cannot update or signal variants without an email client present..
        ///</summary>
        internal static string Msg_NoEmailClient_2
        {
            get
            {
                return ResourceManager.GetString("Msg_NoEmailClient_2", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Please create an error file if desired using the Create Error Button in the GUI, record all relevant GUI actions and send the file to support.
        ///</summary>
        internal static string Msg_NoEmailClient_3
        {
            get
            {
                return ResourceManager.GetString("Msg_NoEmailClient_3", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Die Anzahl der Parameter entspricht nicht der Vorgabe für die Funktion {0}. Die Funktion wird deshalb ohne Rückgabewert ausgeführt..
        ///</summary>
        internal static string NumberOfParametersDoesNotComplyWithTheProvisionOfTheFunction
        {
            get
            {
                return ResourceManager.GetString("NumberOfParametersDoesNotComplyWithTheProvisionOfTheFunction", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Ausschließlich SellaVia Funktions-Objekte können hinsichtlich Ihrer Priorität verglichen und sortiert werden.
        ///</summary>
        internal static string OnlySellaViaFunctionObjectsCanBeComparedSorted
        {
            get
            {
                return ResourceManager.GetString("OnlySellaViaFunctionObjectsCanBeComparedSorted", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Pos.
        ///</summary>
        internal static string Pos
        {
            get
            {
                return ResourceManager.GetString("Pos", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Die Priorität für Operatoren kann in der aktuellen Implementation von SellaVia nicht kleiner als 1 sein..
        ///</summary>
        internal static string PriorityForOperatorsCanNotBeLessThan1
        {
            get
            {
                return ResourceManager.GetString("PriorityForOperatorsCanNotBeLessThan1", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to ProNr.
        ///</summary>
        internal static string ProNr
        {
            get
            {
                return ResourceManager.GetString("ProNr", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Speichern unter....
        ///</summary>
        internal static string Save
        {
            get
            {
                return ResourceManager.GetString("Save", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Änderungen speichern?.
        ///</summary>
        internal static string SaveChanges
        {
            get
            {
                return ResourceManager.GetString("SaveChanges", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Es existieren mehrere Parameter obwohl kein Funktionsname ermittelt werden konnte. Demzufolge kann in diesem fall ausschließlich der erste Parameter ausgewertet werden da er den Befehl clip je nach Syntax einleiten könnte..
        ///</summary>
        internal static string SeveralParametersClipButNoFunctionName
        {
            get
            {
                return ResourceManager.GetString("SeveralParametersClipButNoFunctionName", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Sei.
        ///</summary>
        internal static string Side
        {
            get
            {
                return ResourceManager.GetString("Side", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Der Funktionsname aus {0} konnte nicht ermittelt werden..
        ///</summary>
        internal static string TheFunctionNameWasNotFound
        {
            get
            {
                return ResourceManager.GetString("TheFunctionNameWasNotFound", resourceCulture);
            }
        }
        
        /// <summary>
        ///  Looks up a localized string similar to Es können maximal 15 Klammerpaare bzw. &quot;Level&quot; erzeugt werden. Ersetzen sie ggf. Klammern im Ausdruck {0} durch einfache Ausdrücke..
        ///</summary>
        internal static string TooManyStapleToSign
        {
            get
            {
                return ResourceManager.GetString("TooManyStapleToSign", resourceCulture);
            }
        }
    }
}
