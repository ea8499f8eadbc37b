/*
 * Holds the program's default settings as static fields shared across the whole process, plus a
 * table that maps each name to its default Shortcut. The field initializers set the values when
 * the type loads, but hotkeysList starts empty and is filled only when InitHotkeysList runs,
 * either directly or through the constructor. Constructing an instance overwrites every static
 * field with the defaults again, so it resets the shared settings rather than creating separate
 * state for each object.
 */
using System.Collections.Generic;
using System.Windows.Forms;
using System.Drawing;

namespace CaptureScreen
{
    class DefaultSettings
    {
        public static bool showHotkeys = true;
        public static double opacity = 0.5;
        public static int delay_time = 300;
        public static bool topMost = true;
        public static bool autosave = true;

        public static bool tooltip = true;
        public static bool showall = false;

        public static long jpg_quality = 90;

        public static bool run_NoBorder = false;
        public static bool noBorder_msg = true;
        public static bool selectColor_msg = true;
        /// <summary>
        /// Uses the default case-sensitive string comparer, so lookups must match the names added
        /// in InitHotkeysList exactly, including spaces and trailing dots.
        /// </summary>
        public static Dictionary<string, Shortcut> hotkeysList = new Dictionary<string, Shortcut>();
        /// <summary>
        /// Each value here repeats a field initializer above, so a changed default has to be edited
        /// in both places, or a reset would give a different value than startup does.
        /// </summary>
        public DefaultSettings()
        {
            showHotkeys = true;
            opacity = 0.5;
            delay_time = 300;
            topMost = true;
            autosave = true;
            tooltip = true;
            showall = false;
            jpg_quality = 90;
            run_NoBorder = false;
            noBorder_msg = true;
            selectColor_msg = true;
            InitHotkeysList();
        }

        /// <summary>
        /// Rebuilds the table from scratch. Clear comes first because Dictionary.Add throws
        /// ArgumentException on a key that is already present, so a second call without it would
        /// fail at "Capture".
        /// </summary>
        public static void InitHotkeysList()
        {
            hotkeysList.Clear();
            hotkeysList.Add("Capture", Shortcut.CtrlIns);
            hotkeysList.Add("Save", Shortcut.CtrlS); 
            hotkeysList.Add("Clear", Shortcut.CtrlDel);
            hotkeysList.Add("Full Screen", Shortcut.CtrlF);
            hotkeysList.Add("Open...", Shortcut.CtrlO);
            hotkeysList.Add("Thumbnail...", Shortcut.CtrlT);
            // Shortcut.None marks an entry with no default key. Values may repeat across entries;
            // only the string keys must be unique.
            hotkeysList.Add("Effects Settings...", Shortcut.None);
            hotkeysList.Add("Transparent Mode", Shortcut.CtrlE);
            hotkeysList.Add("Selection Mode",Shortcut.None);
            hotkeysList.Add("Options...", Shortcut.CtrlQ);
            hotkeysList.Add("Exit", Shortcut.AltF4);

            hotkeysList.Add("Copy to Clipboard", Shortcut.CtrlC);
            hotkeysList.Add("Print", Shortcut.CtrlP);
            hotkeysList.Add("Set Window Title...",Shortcut.None);
            hotkeysList.Add("Help", Shortcut.F1);

            hotkeysList.Add("Open and Dissolving...", Shortcut.None);
            hotkeysList.Add("Open and Mix1...", Shortcut.None);
            hotkeysList.Add("Open and Mix2...", Shortcut.None);

            hotkeysList.Add("Capture and Dissolving", Shortcut.None);
            hotkeysList.Add("Capture and Mix1", Shortcut.None);
            hotkeysList.Add("Capture and Mix2", Shortcut.None);

            hotkeysList.Add("Show Size", Shortcut.CtrlW);
            hotkeysList.Add("Set Size...", Shortcut.CtrlI);
            hotkeysList.Add("Show Entire Image", Shortcut.CtrlA);
                
            // The key "None" is just a name and maps to CtrlN. It has nothing to do with the
            // Shortcut.None value used elsewhere.
            hotkeysList.Add("None", Shortcut.CtrlN);
            hotkeysList.Add("Lighten", Shortcut.CtrlL);
            hotkeysList.Add("Darken", Shortcut.CtrlD);
            hotkeysList.Add("Contrast +", Shortcut.CtrlF5);
            hotkeysList.Add("Contrast -", Shortcut.CtrlF6);
            hotkeysList.Add("Color +", Shortcut.CtrlF7);
            hotkeysList.Add("Color -", Shortcut.CtrlF8);  

            hotkeysList.Add("GrayScale", Shortcut.CtrlG);
            hotkeysList.Add("Invert", Shortcut.CtrlV);
            hotkeysList.Add("Undo", Shortcut.CtrlZ);
            hotkeysList.Add("Redo", Shortcut.CtrlY);
            hotkeysList.Add("Red only", Shortcut.None);
            hotkeysList.Add("Red +", Shortcut.Ctrl1);
            hotkeysList.Add("Red -", Shortcut.Ctrl2);
            hotkeysList.Add("Red null", Shortcut.None);
            hotkeysList.Add("Green only", Shortcut.None);
            hotkeysList.Add("Green +", Shortcut.Ctrl3);
            hotkeysList.Add("Green -", Shortcut.Ctrl4);
            hotkeysList.Add("Green null", Shortcut.None);
            hotkeysList.Add("Blue only", Shortcut.None);
            hotkeysList.Add("Blue +", Shortcut.Ctrl5);
            hotkeysList.Add("Blue -", Shortcut.Ctrl6);
            hotkeysList.Add("Blue null", Shortcut.None);
            hotkeysList.Add("Selective GrayScale", Shortcut.F2);
            hotkeysList.Add("Color To Transparent", Shortcut.F3);
            hotkeysList.Add("Selective Transparent", Shortcut.F4);
            hotkeysList.Add("Psychedelic1", Shortcut.CtrlF1);
            hotkeysList.Add("Psychedelic2", Shortcut.CtrlF2);
            hotkeysList.Add("Psychedelic3", Shortcut.CtrlF3);

            // Code that enumerates hotkeysList should not rely on the order of this listing,
            // because Dictionary<TKey,TValue> does not guarantee enumeration order.
            hotkeysList.Add("B/W max.", Shortcut.F5);
            hotkeysList.Add("UniColor max.", Shortcut.F6);
            hotkeysList.Add("B/W Sketch", Shortcut.F7);
            hotkeysList.Add("UniColor Sketch", Shortcut.F8);
            hotkeysList.Add("GrayScale Emboss", Shortcut.F9);
            hotkeysList.Add("Color Emboss", Shortcut.F10);
        }
    }
}
