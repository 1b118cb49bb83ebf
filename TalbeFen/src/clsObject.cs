/*
 * Represents one project item whose element name is "Object" and whose whole state lives in
 * clsBase. This class adds only its element tags, built once in the constructor, and wraps the
 * base serializer and parser with them.
 */
using Microsoft.VisualBasic;
using System;
using System.Linq;
using System.Text;

namespace TalbeFen
{
    public class clsObject : clsBase
    {
        /// <summary>
        /// Set by clsObjects.AddItem once the collection accepts the item.
        /// </summary>
        public bool AddedToProject;
        public const string ObjectName = "Object";
        private string XMLOPENTAG;
        private string XMLCLOSETAG;

        public clsObject()
        {
            XMLOPENTAG = SJVars.clsShared.cHtml.CreateOpenTag(ObjectName);
            XMLCLOSETAG = SJVars.clsShared.cHtml.CreateCloseTag(ObjectName);
        }

        public void Clear()
        {
            BaseClear();
        }

        public string OpenTag
        {
            get
            {
                string OpenTag = default;
                OpenTag = XMLOPENTAG;
                return OpenTag;
            }
        }

        public string CloseTag
        {
            get
            {
                string CloseTag = default;
                CloseTag = XMLCLOSETAG;
                return CloseTag;
            }
        }

        /// <summary>
        /// Puts the open tag on a one-tab line, the base field lines (two tabs) after it and the
        /// close tag last. If anything throws, the error is logged and an empty string is returned.
        /// </summary>
        public string DataAsXML()
        {
            string DataAsXML = default;
            string sEncText = "";
            var oSB = new StringBuilder();
            DataAsXML = "";
            try
            {
                oSB.AppendLine("\t" + OpenTag); // open tag
                oSB.Append(BaseDataAsXML());
                oSB.AppendLine("\t" + CloseTag); // close tag
                DataAsXML = oSB.ToString();
            }
            catch (Exception ex)
            {
                SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod());
            }

            return DataAsXML;
        }

        /// <summary>
        /// Resets the item and returns BaseCreateFromXML's result, so false means the fields were
        /// only partly read.
        /// </summary>
        public bool CreateFromXML(string XMLData)
        {
            bool CreateFromXML = default;
            CreateFromXML = false;
            try
            {
                Clear();
                CreateFromXML = BaseCreateFromXML(XMLData);
            }
            catch (Exception ex)
            {
                SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod());
            }

            return CreateFromXML;
        }
    }
}
