/*
 * Keeps the project's clsObject items in the generic collection base and moves the whole set to
 * and from a file. SaveDB builds the text with WriteXML, an Objects group holding each item's
 * DataAsXML, and writes it out. LoadDB reads the file and hands it to CreateFromXML, which clears
 * the collection, splits the group into fragments and adds one new clsObject per matching
 * fragment. Resort reorders the stored items by SortOrder.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Text;

namespace TalbeFen
{
    public class clsObjects : clsGenericBase<clsObject>
    {
        public const string ObjectName = "Objects";
        private string mvarCurrentFilename;
        private string XMLOPENGROUP;
        private string XMLCLOSEGROUP;

        public clsObjects()
        {
            mvarCurrentFilename = "";
            XMLOPENGROUP = SJVars.clsShared.cHtml.CreateOpenTag(clsObjects.ObjectName);
            XMLCLOSEGROUP = SJVars.clsShared.cHtml.CreateCloseTag(clsObjects.ObjectName);
        }

        /// <summary>
        /// Passes the ID to the collection's indexer; ItemByIndex goes through get_ByIndex with a
        /// position instead.
        /// </summary>
        public clsObject ItemByID(int ID)
        {
            clsObject ItemByID = default;
            ItemByID = this[ID];
            return ItemByID;
        }

        public clsObject ItemByIndex(int Index)
        {
            clsObject ItemByIndex = default;
            ItemByIndex = get_ByIndex(Index);
            return ItemByIndex;
        }

        public string OpenGroupTag
        {
            get
            {
                string OpenGroupTag = default;
                OpenGroupTag = XMLOPENGROUP;
                return OpenGroupTag;
            }
        }

        public string CloseGroupTag
        {
            get
            {
                string CloseGroupTag = default;
                CloseGroupTag = XMLCLOSEGROUP;
                return CloseGroupTag;
            }
        }

        /// <summary>
        /// Marks the item as added only when the base Added call accepts it. A rejected item keeps
        /// its AddedToProject value, and false is returned.
        /// </summary>
        public bool AddItem(ref clsObject Item)
        {
            bool AddItem = default;
            if (Added(ref Item))
            {
                Item.AddedToProject = true;
                AddItem = true;
            }
            else
            {
                AddItem = false;
            }

            return AddItem;
        }

        /// <summary>
        /// Checks IDUsed first, so an unknown ID only writes a log entry and leaves the collection
        /// unchanged.
        /// </summary>
        public void RemoveItemByID(int ID)
        {
            if (IDUsed(ID))
            {
                RemoveByID(ID);
            }
            else
            {
                SJVars.clsShared.cLog.AddAction("Tried to remove item with ID " + Conversions.ToString(ID) + " but it's not in the project.");
            }
        }

        public void RemoveItemByIndex(int Index)
        {
            RemoveByIndex(Index);
        }

        public bool CreateFromXML(string XMLData)
        {
            bool CreateFromXML = default;
            Information.Err().Clear();
            try
            {
                CreateFromXML = true;
                Clear();
                var XMLArray = new string[2];
                // oP here only supplies the Object tags for splitting and matching. Each fragment
                // then gets its own new instance, so every added item is a separate object.
                var oP = new clsObject();
                SJVars.clsShared.cHtml.ExtractXMLArray(XMLData, OpenGroupTag, CloseGroupTag, oP.CloseTag, ref XMLArray);
                int loopTo = Information.UBound(XMLArray);
                for (int i = 0, loopTo1 = loopTo; i <= loopTo1; i++)
                {
                    // Only fragments that contain the Object open tag, ignoring case, are parsed;
                    // other entries from the split are skipped.
                    if (Strings.InStr(1, XMLArray[i], oP.OpenTag, CompareMethod.Text) > 0)
                    {
                        oP = new clsObject();
                        oP.CreateFromXML(XMLArray[i]);
                        // A missing sort order takes the fragment's array position plus one. So
                        // fragments at positions 0 and 2 get 1 and 3, and a skipped entry leaves a
                        // gap.
                        if (oP.SortOrder == 0)
                        {
                            oP.SortOrder = i + 1;
                        }

                        // The first item that cannot be added stops the load with false; items
                        // added before it stay in the collection.
                        if (!AddItem(ref oP))
                        {
                            CreateFromXML = false;
                            SJVars.clsShared.cLog.AddAction("Unable to add " + oP.Title + " to project.");
                            break;
                        }
                    }
                }

                XMLArray = null;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                SJVars.clsShared.cLog.AddAction(Information.Err(), System.Reflection.MethodBase.GetCurrentMethod());
                CreateFromXML = false;
                ProjectData.ClearProjectError();
            }

            return CreateFromXML;
        }

        /// <summary>
        /// Repeats passes until one makes no move. Each pass reads positions 1 to Count in adjacent
        /// pairs. When the later item has a lower SortOrder, it is removed by ID and handed to
        /// Inserted with position i. If that insert fails, the item is appended through AddItem and
        /// sorting stops with a log entry.
        /// </summary>
        public void Resort()
        {
            int i;
            clsObject oP;
            clsObject oNextP;
            bool bDone;
            do
            {
                bDone = true;
                var loopTo = Count - 1;
                for (i = 1; i <= loopTo; i++)
                {
                    oP = get_ByIndex(i);
                    oNextP = get_ByIndex(i + 1);
                    if (oNextP.SortOrder < oP.SortOrder)
                    {
                        bDone = false;
                        RemoveByID(oNextP.ID);
                        if (!Inserted(ref oNextP, i))
                        {
                            AddItem(ref oNextP);
                            SJVars.clsShared.cLog.AddAction("Error while sorting Items - could not put " + oNextP.Title + " back.");
                            return;
                        }
                    }
                }
            }
            while (!bDone);
        }

        /// <summary>
        /// Always returns true; the group tags sit at column zero around item blocks indented by
        /// one tab.
        /// </summary>
        public bool WriteXML(ref StringBuilder oSB)
        {
            oSB.AppendLine(OpenGroupTag);
            foreach (clsObject oP in this) oSB.Append(oP.DataAsXML());
            oSB.AppendLine(CloseGroupTag);
            return true;
        }

        public bool LoadDB(string Filename)
        {
            bool LoadDB = default;
            string DBData = "";
            SJVars.clsShared.cFile.ReadTextAuto(Filename, ref DBData, true);
            CreateFromXML(DBData);
            LoadDB = true;
            return LoadDB;
        }

        /// <summary>
        /// The filename is recorded as the current file before the text is written.
        /// </summary>
        public bool SaveDB(string Filename)
        {
            bool SaveDB = default;
            var oSB = new StringBuilder();
            SaveDB = false;
            if (WriteXML(ref oSB))
            {
                mvarCurrentFilename = Filename;
                SJVars.clsShared.cFile.WriteTextFile(Filename, oSB.ToString(), true);
                SaveDB = true;
            }

            return SaveDB;
        }
    }
}
