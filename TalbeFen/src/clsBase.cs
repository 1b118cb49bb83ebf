/*
 * Holds the fields shared by every record kind: ID, title, semicolon-separated tags and alternate
 * names, image file, description, notes, sort order and an unused flag. BaseDataAsXML turns the
 * populated fields into tab-indented tagged lines through the shared cHtml helper, and
 * BaseCreateFromXML reads them back. A subclass such as clsObject wraps those lines in its own
 * open and close tags. BaseClear resets all fields and runs before each parse, so no value
 * survives from an earlier load. The Saved event passes the current ID to subscribers when Save or
 * TriggerSaveEvent is called.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Text;

namespace TalbeFen
{
    /// <summary>
    /// Abstract, so only subclasses are created; they call the Base methods from inside their own
    /// Clear, DataAsXML and CreateFromXML.
    /// </summary>
    public abstract class clsBase : clsBaseIface
    {
        /// <summary>
        /// Raw tag text with entries separated by semicolons; SplitTags splits it, while
        /// PassesTagFilter searches it as one string.
        /// </summary>
        internal string mvarTags;
        internal bool mvarUnused;
        public int mvarID;
        internal string mvarTITLE;
        internal int mvarSortOrder;
        internal string mvarImageFile;
        internal string mvarDesc;
        internal string mvarNotes;
        /// <summary>
        /// mvarAKA holds the semicolon-separated text and mvarAKAArray its split form. The AKA
        /// setter and BaseCreateFromXML refresh both together, and the array stays null until one
        /// of them runs.
        /// </summary>
        public string mvarAKA;
        internal string[] mvarAKAArray;

        /// <summary>
        /// Strings start empty rather than null because BaseDataAsXML and HasNote call Trim on
        /// them, which would throw on null.
        /// </summary>
        public clsBase()
        {
            mvarTags = "";
            mvarTITLE = "";
            mvarImageFile = "";
            mvarDesc = "";
            mvarNotes = "";
            mvarAKA = "";
        }

        // Declare Save event
        public delegate void SavedEventHandler(int ID);
        /// <summary>
        /// Synchronized makes the event's add and remove accessors take a lock, so subscribing from
        /// several threads does not lose handlers.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.Synchronized)]
        public event SavedEventHandler Saved;

        /// <summary>
        /// Resets every field, including ID to 0 and the AKA array to null. After this, AKAArray
        /// yields one empty string and BaseDataAsXML writes nothing.
        /// </summary>
        public void BaseClear()
        {
            mvarTags = "";
            mvarUnused = false;
            mvarID = 0;
            mvarTITLE = "";
            mvarSortOrder = 0;
            mvarImageFile = "";
            mvarDesc = "";
            mvarNotes = "";
            mvarAKA = "";
            mvarAKAArray = null;
        }

        public int ID
        {
            get
            {
                int ID = default;
                ID = mvarID;
                return ID;
            }
            set
            {
                mvarID = value;
            }
        }

        public string Title
        {
            get
            {
                string Title = default;
                Title = mvarTITLE;
                return Title;
            }
            set
            {
                mvarTITLE = value;
            }
        }

        public bool Unused
        {
            get
            {
                bool Unused = default;
                Unused = mvarUnused;
                return Unused;
            }
            set
            {
                mvarUnused = value;
            }
        }

        /// <summary>
        /// Splits on semicolons only when one is present; otherwise the whole tag text is the
        /// single element. So empty tags give one empty string, and "a;b;" gives "a", "b" and a
        /// trailing empty entry.
        /// </summary>
        public string[] SplitTags
        {
            get
            {
                string[] SplitTags = default;
                if (mvarTags.Contains(";"))
                {
                    SplitTags = Strings.Split(mvarTags, ";");
                }
                else
                {
                    SplitTags = new string[] { mvarTags };
                }

                return SplitTags;
            }
        }

        public string Tags
        {
            get
            {
                string Tags = default;
                Tags = mvarTags;
                return Tags;
            }
            set
            {
                mvarTags = value;
            }
        }

        public int SortOrder
        {
            get
            {
                int SortOrder = default;
                SortOrder = mvarSortOrder;
                return SortOrder;
            }
            set
            {
                mvarSortOrder = value;
            }
        }

        public string AKA
        {
            get
            {
                string AKA = default;
                AKA = mvarAKA;
                return AKA;
            }
            // Setting the text also rebuilds the array, so "Bob;Rob" makes AKAArray return "Bob"
            // and "Rob".
            set
            {
                mvarAKA = value;
                mvarAKAArray = Strings.Split(mvarAKA, ";");
            }
        }

        /// <summary>
        /// Never returns null: before AKA is set, or after BaseClear, it returns a one-element
        /// array holding an empty string.
        /// </summary>
        public string[] AKAArray
        {
            get
            {
                string[] AKAArray = default;
                if (mvarAKAArray == null)
                {
                    AKAArray = new string[] { "" };
                }
                else
                {
                    AKAArray = mvarAKAArray;
                }

                return AKAArray;
            }
        }

        public string ImageFile
        {
            set
            {
                mvarImageFile = value;
            }
            get
            {
                string ImageFile = default;
                ImageFile = mvarImageFile;
                return ImageFile;
            }
        }

        public string DescText
        {
            get
            {
                string DescText = default;
                DescText = mvarDesc;
                return DescText;
            }
            set
            {
                mvarDesc = value;
            }
        }

        public string Notes
        {
            get
            {
                string Notes = default;
                Notes = mvarNotes;
                return Notes;
            }
            set
            {
                mvarNotes = value;
            }
        }

        /// <summary>
        /// Notes made only of spaces count as no note, because they are trimmed before the binary
        /// compare with the empty string.
        /// </summary>
        public bool HasNote()
        {
            bool HasNote = default;
            if (Operators.CompareString(Strings.Trim(mvarNotes), "", false) == 0)
            {
                HasNote = false;
            }
            else
            {
                HasNote = true;
            }

            return HasNote;
        }

        /// <summary>
        /// A blank or whitespace-only filter lets every item through. Otherwise the filter must
        /// appear anywhere in the raw tag text, ignoring case, so filter "red" passes tags
        /// "Reddish;blue" even though no single tag equals it.
        /// </summary>
        public bool PassesTagFilter(string TagFilter)
        {
            bool PassesTagFilter = default;
            if (Operators.CompareString(TagFilter.Trim(), "", false) == 0)
            {
                PassesTagFilter = true;
            }
            else if (Strings.InStr(mvarTags, TagFilter, CompareMethod.Text) != 0)
            {
                PassesTagFilter = true;
            }
            else
            {
                PassesTagFilter = false;
            }

            return PassesTagFilter;
        }

        /// <summary>
        /// Builds one line per populated field in the order ID, Title, Desc, Tags, ImageFile,
        /// Notes, Unused, SortOrder, AKA. Each line starts with two tabs so it nests inside the
        /// element that clsObject indents by one tab. Empty strings, zero numbers and a false
        /// Unused are left out, so a cleared record gives an empty string. Each field has its own
        /// try, so a failing helper call is logged and only that line is lost. For ID 5 and title
        /// "Lamp", the result is the ID line followed by the CData-wrapped title line.
        /// </summary>
        public string BaseDataAsXML()
        {
            string BaseDataAsXML = default;
            string sEncText = "";
            var oSB = new StringBuilder();
            BaseDataAsXML = "";
            try
            {
                if (mvarID != 0)
                {
                    // ID is written as plain text between its tags, not through a cHtml enclose
                    // helper.
                    sEncText = "\t\t" + "<ID>" + Conversions.ToString(mvarID) + "</ID>";
                    oSB.AppendLine(sEncText);
                }
            }
            catch (Exception ex)
            {
                SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod());
            }

            try
            {
                if (Operators.CompareString(mvarTITLE.Trim(), "", false) != 0)
                {
                    sEncText = "\t\t" + SJVars.clsShared.cHtml.EncloseCData(Conversions.ToString(mvarTITLE), "<Title>", "</Title>");
                    oSB.AppendLine(sEncText);
                }
            }
            catch (Exception ex)
            {
                SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod());
            }

            try
            {
                // Replaces a null description with an empty string before Trim, which would
                // otherwise throw into the catch and drop the line.
                if (mvarDesc == null)
                    mvarDesc = "";
                if (Operators.CompareString(mvarDesc.Trim(), "", false) != 0)
                {
                    sEncText = "\t\t" + SJVars.clsShared.cHtml.EncloseCData(Conversions.ToString(mvarDesc), "<Desc>", "</Desc>");
                    oSB.AppendLine(sEncText);
                }
            }
            catch (Exception ex)
            {
                SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod());
            }

            try
            {
                if (Operators.CompareString(mvarTags.Trim(), "", false) != 0)
                {
                    sEncText = "\t\t" + SJVars.clsShared.cHtml.EncloseCData(Conversions.ToString(mvarTags), "<Tags>", "</Tags>");
                    oSB.AppendLine(sEncText);
                }
            }
            catch (Exception ex)
            {
                SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod());
            }

            try
            {
                if (Operators.CompareString(mvarImageFile.Trim(), "", false) != 0)
                {
                    sEncText = "\t\t" + SJVars.clsShared.cHtml.EncloseCData(mvarImageFile, "<ImageFile>", "</ImageFile>");
                    oSB.AppendLine(sEncText);
                }
            }
            catch (Exception ex)
            {
                SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod());
            }

            try
            {
                if (Operators.CompareString(mvarNotes.Trim(), "", false) != 0)
                {
                    sEncText = "\t\t" + SJVars.clsShared.cHtml.EncloseCData(Conversions.ToString(mvarNotes), "<Notes>", "</Notes>");
                    oSB.AppendLine(sEncText);
                }
            }
            catch (Exception ex)
            {
                SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod());
            }

            try
            {
                // Only a true flag is written; false is the value BaseClear sets before every
                // parse.
                if (mvarUnused)
                {
                    sEncText = "\t\t" + SJVars.clsShared.cHtml.EncloseBool(Conversions.ToBoolean(mvarUnused), "<Unused>", "</Unused>");
                    oSB.AppendLine(sEncText);
                }
            }
            catch (Exception ex)
            {
                SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod());
            }

            try
            {
                if (mvarSortOrder != 0)
                {
                    sEncText = "\t\t" + SJVars.clsShared.cHtml.EncloseInt(mvarSortOrder, "<SortOrder>", "</SortOrder>");
                    oSB.AppendLine(sEncText);
                }
            }
            catch (Exception ex)
            {
                SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod());
            }

            try
            {
                // Unlike the other strings, AKA is not trimmed before the test, so an AKA made of
                // spaces is still written.
                if (Operators.CompareString(mvarAKA, "", false) != 0)
                {
                    sEncText = "\t\t" + SJVars.clsShared.cHtml.EncloseCData(mvarAKA, "<AKA>", "</AKA>");
                    oSB.AppendLine(sEncText);
                }
            }
            catch (Exception ex)
            {
                SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod());
            }

            BaseDataAsXML = oSB.ToString();
            return BaseDataAsXML;
        }

        /// <summary>
        /// Clears the record first so nothing from an earlier load survives, then reads each
        /// element with the matching cHtml extract helper. Returns true only when every extraction
        /// finished. If one throws, the error is logged, fields read before it keep their new
        /// values and the rest stay cleared.
        /// </summary>
        public bool BaseCreateFromXML(string XMLData)
        {
            bool BaseCreateFromXML = default;
            BaseCreateFromXML = false;
            BaseClear();
            try
            {
                mvarID = Conversions.ToInteger(SJVars.clsShared.cHtml.ExtractInt(XMLData, "<ID>", "</ID>"));
                mvarUnused = Conversions.ToBoolean(SJVars.clsShared.cHtml.ExtractBool(XMLData, "<Unused>", "</Unused>"));
                mvarTITLE = SJVars.clsShared.cHtml.ExtractCData(XMLData, "<Title>", "</Title>");
                mvarDesc = SJVars.clsShared.cHtml.ExtractCData(XMLData, "<Desc>", "</Desc>");
                mvarTags = SJVars.clsShared.cHtml.ExtractCData(XMLData, "<Tags>", "</Tags>");
                mvarAKA = SJVars.clsShared.cHtml.ExtractCData(XMLData, "<AKA>", "</AKA>");
                try
                {
                    // Keeps the AKA array in step with the text just read, as the AKA setter does.
                    // A split failure is ignored so the remaining fields still load.
                    mvarAKAArray = Strings.Split(mvarAKA, ";");
                }
                catch (Exception ex)
                {
                }

                mvarImageFile = SJVars.clsShared.cFile.FileOnly(SJVars.clsShared.cHtml.ExtractCData(XMLData, "<ImageFile>", "</ImageFile>"));
                mvarNotes = SJVars.clsShared.cHtml.ExtractCData(XMLData, "<Notes>", "</Notes>");
                BaseCreateFromXML = true;
            }
            catch (Exception ex)
            {
                SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod());
            }

            return BaseCreateFromXML;
        }

        // Trigger the event from outside class
        public void TriggerSaveEvent()
        {
            // Copying the delegate to a local means a handler removed between the null check and
            // the call cannot leave a null to invoke.
            var evt = Saved;
            if (evt is not null)
            {
                evt(mvarID);
            }
        }

        /// <summary>
        /// Raises Saved with the current mvarID in the same way as TriggerSaveEvent.
        /// </summary>
        public void Save()
        {
            var evt = Saved;
            if (evt is not null)
            {
                evt(mvarID);
            }
        }
    }
}
