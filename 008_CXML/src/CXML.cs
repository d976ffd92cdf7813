/*
 * Turns an XML reply whose root holds a MAIN element, or another named section, into URL-decoded
 * values: a flat array, a header-by-record grid, a name/value hashtable, or a list of column
 * names. SetXML loads the text into one shared XmlDocument and must come before any extraction.
 * SetHeaders fills the name-to-position table that GetXMLMultiArray uses to place values. XML2Hash
 * caches the hashtable it fills, so CheckError can read the ERROR and ERROR_CODE entries without
 * parsing again until the next SetXML. GetXMLSingleArray and GetXMLMultiArray report failures
 * through a stored result that GetLastResult reads back, while most other methods return a
 * result_struct.
 */
using System;
using System.Collections;
using CalleVo;
using CalleVo.RESULTS;
using System.Xml;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace CXML
{
    /// <summary>
    /// Reads one XML reply at a time; SetXML replaces the loaded document and drops the data hash
    /// of the one before; the header table and last result persist across calls until overwritten.
    /// </summary>
    public class CXML
    {
        private string m_xml_text = null;
        /// <summary>
        /// Last array passed to SetHeaders, kept exactly as given, including null.
        /// </summary>
        private object[] m_headers;
        private Hashtable m_data_hash;
        /// <summary>
        /// True once XML2Hash has found its section since the latest SetXML; CheckError parses MAIN
        /// itself only while this is false.
        /// </summary>
        private bool m_data_hash_set_flag;
        /// <summary>
        /// Maps each header name to its 1-based position, stored as a string. A name that is not in
        /// the table looks up as null, which Conversions.ToInteger turns into 0, the value
        /// GetXMLMultiArray treats as "skip".
        /// </summary>
        private Hashtable m_header_hash;
        private XmlDocument m_xml;
        /// <summary>
        /// Stored status for GetLastResult. SetXML sets it on every load, and GetXMLSingleArray and
        /// GetXMLMultiArray overwrite it only when they fail, so a successful extraction leaves the
        /// load's status in place.
        /// </summary>
        private result_struct m_error_code;

        public CXML()
        {
            m_data_hash = new Hashtable();
            m_header_hash = new Hashtable();
            m_xml = new XmlDocument();
            // With no resolver, LoadXml does not fetch external resources that the document refers
            // to.
            m_xml.XmlResolver = null;
        }

        /// <summary>
        /// Loads xml_text as the current document and records the outcome both in the returned
        /// result and in the stored result; on a parse error the exception text goes into details.
        /// The data hash and its flag are reset before loading, even when the load then fails, so
        /// CheckError will not reuse values from an earlier reply.
        /// </summary>
        public result_struct SetXML(string xml_text)
        {

            result_struct result = default(result_struct);
            result.code = RESULT_CODES.RESULT_NORMAL;
            m_xml_text = xml_text;
            m_data_hash_set_flag = false;
            m_data_hash = new Hashtable();
            try
            {
                m_xml.LoadXml(xml_text);
                result.code = RESULT_CODES.RESULT_NORMAL;
                m_error_code.code = result.code;
            }
            catch (Exception ex)
            {
                result.code = RESULT_CODES.RESULT_ERROR;
                result.details = ex.ToString();
                m_error_code.code = result.code;
                m_error_code.details = ex.ToString();
            }
            return result;
        }

        public result_struct GetLastResult()
        {
            return m_error_code;
        }

        /// <summary>
        /// Numbers headers from 1 so that 0 can mean "not a header"; for example {"ID","NAME"} maps
        /// ID to "1" and NAME to "2". A null array returns early and leaves the previous table in
        /// use.
        /// </summary>
        public void SetHeaders(object[] headers)
        {
            m_headers = headers;
            if (m_headers == null) {
                return;
            }
            string[] str_headers = new string[m_headers.GetUpperBound(0) + 1];
            int ii;
            for (ii = 0; ii <= m_headers.GetUpperBound(0); ii++)
                str_headers[ii] = Conversions.ToString(headers[ii]);
            // A duplicate name keeps its last position.
            m_header_hash.Clear();
            for (ii = 1; ii <= str_headers.GetUpperBound(0) + 1; ii++)
                m_header_hash[str_headers[ii - 1]] = Conversions.ToString(ii);
        }

        /// <summary>
        /// Returns the URL-decoded text of each child of MAIN, or of MAIN's sub_tag child, in
        /// document order. No children, a missing MAIN or any exception gives a one-element array
        /// holding null; only the exception path changes the stored status.
        /// </summary>
        public object[] GetXMLSingleArray(string sub_tag = "")
        {
            object[] result_array;
            int kk = 0;
            result_array = new object[1];
            XmlNode main_node = null;
            try
            {
                // Find the main tag
                foreach (XmlNode node in m_xml.DocumentElement.ChildNodes)
                {
                    // Only the first MAIN child of the root is used; if there is none, main_node
                    // stays null and the next dereference throws into the catch.
                    if (Operators.CompareString(node.Name, "MAIN", false) == 0)
                    {
                        main_node = node;
                        break;
                    }
                }
                // Extract the desired content.
                if (Operators.CompareString(sub_tag, "", false) != 0)
                {
                    // sub_tag is not "" so we must move to MAIN->SUBTAG.
                    foreach (XmlNode node in main_node.ChildNodes)
                    {
                        // If no child matches sub_tag, main_node stays at MAIN and MAIN's own
                        // children are read instead.
                        if (Operators.CompareString(node.Name, sub_tag, false) == 0)
                        {
                            main_node = node;
                            break;
                        }
                    }
                }
                // Extract the values.
                if (main_node.ChildNodes.Count > 0)
                {
                    result_array = new object[main_node.ChildNodes.Count];
                }
                else
                {
                    result_array = new object[1];
                }
                foreach (XmlNode node in main_node.ChildNodes)
                {
                    // InnerText joins the text of all descendants, so a child with nested elements
                    // yields their concatenated text before decoding.
                    result_array[kk] = MXML.URLDecode(node.InnerText);
                    kk = kk + 1;
                }
                // Handle the case were there are no values.  Returning an array with one empty element
                if (main_node.ChildNodes.Count == 0)
                    result_array = new object[1];
            }
            catch (Exception ex)
            {
                // Marks the stored status as an exception so GetLastResult and
                // GetURLSingleDataArray can report it.
                m_error_code.code = RESULT_CODES.RESULT_EXCEPTION;
                m_error_code.details = ex.ToString();
                result_array = new object[1];
            }
            return result_array;
        }

        /// <summary>
        /// Extracts a multiple array from a CXML data set.  The <MAIN> tag is
        /// the default, but can be changed with fine manipulation.
        /// </summary>
        /// <param name="sub_tag">Empty string to use <MAIN>, other wise use a subsection.</param>
        /// <returns>The Multi-Dimensional array.</returns>
        public object[,] GetXMLMultiArray(string sub_tag = "")
        {
            object[,] result_array = new object[1, 1];
            int ii;
            int jj;
            XmlElement main_node = null;
            int kk;
            int header_index;
            try
            {
                // Find the main tag
                for (kk = 0; kk <= m_xml.DocumentElement.ChildNodes.Count - 1; kk++)
                {
                    // Same lookup as in GetXMLSingleArray: first MAIN child wins, and a missing
                    // MAIN ends in the catch.
                    if (Operators.CompareString(m_xml.DocumentElement.ChildNodes.Item(kk).Name, "MAIN", false) == 0)
                    {
                        main_node = (XmlElement)m_xml.DocumentElement.ChildNodes.Item(kk);
                        break;
                    }
                }
                // Extract the desired content.
                if (Operators.CompareString(sub_tag, "", false) != 0)
                {
                    // sub_tag is not "" so we must move to MAIN->SUBTAG.
                    for (kk = 0; kk <= main_node.ChildNodes.Count - 1; kk++)
                    {
                        if (Operators.CompareString(main_node.ChildNodes.Item(kk).Name, sub_tag, false) == 0)
                        {
                            main_node = (XmlElement)main_node.ChildNodes.Item(kk);
                            break;
                        }
                    }
                }
                // Allocte the space required
                if (main_node.ChildNodes.Count > 0)
                {
                    // Sized by the header table of the last SetHeaders call.
                    result_array = new object[m_header_hash.Count, main_node.ChildNodes.Count];
                }
                else
                {
                    result_array = new object[1, 1];
                }
                // Extract the values.
                for (jj = 0;
                jj <= main_node.ChildNodes.Count - 1; jj++)
                {
                    // Each record's children are matched to columns by element name, not by
                    // position, so field order inside a record does not matter.
                    for (ii = 0; ii <= main_node.ChildNodes.Item(jj).ChildNodes.Count - 1; ii++)
                    {
                        // Installed check for header level - to ensure that the index exists.
                        header_index = Conversions.ToInteger(m_header_hash[main_node.ChildNodes.Item(jj).ChildNodes.Item(ii).Name]);
                        // Data provided is not part of the required headers.  ie. extra data was provied in cxml that was not reqquired by client
                        if (header_index != 0)
                        {
                            // Rows are header positions and columns are records: with headers
                            // {"ID","NAME"}, the NAME child of the third record lands at [1, 2]. A
                            // field repeated inside one record overwrites the earlier value, and a
                            // record without a field leaves that cell null.
                            result_array[header_index - 1, jj] = MXML.URLDecode(main_node.ChildNodes.Item(jj).ChildNodes.Item(ii).InnerText);
                        }
                    }
                }
                // Handle the case were there are no values.  Returning an array with one empty element
                if (main_node.ChildNodes.Count == 0)
                    result_array = new object[1, 1];
            }
            catch (Exception ex)
            {
                // Any failure, including a missing MAIN, yields a 1x1 array with a null cell and
                // an exception status.
                m_error_code.code = RESULT_CODES.RESULT_EXCEPTION;
                m_error_code.details = ex.ToString();
                result_array = new object[1, 1];
            }
            return result_array;
        }

        /// <summary>
        ///       Name: XML2Hash
        ///       Date: 01/01/02
        ///       Desc: Loads the values of a section into a hashtable.
        /// Ret Val: result_struct
        /// </summary>

        public result_struct XML2Hash(ref Hashtable data_hash, string section, string sub_section = "")
        {
            bool found_main = false;
            XmlElement main_node = null;
            result_struct result = default(result_struct);
            int ii;
            result.code = RESULT_CODES.RESULT_NORMAL;
            int kk;
            try
            {
                // Find the main tag
                for (kk = 0; kk <= m_xml.DocumentElement.ChildNodes.Count - 1; kk++)
                {
                    // The loop does not stop at a match, so when several root children carry the
                    // section name the last one wins. If sub_section is given and found, reading
                    // narrows to that child; otherwise the section itself is read.
                    if (Operators.CompareString(m_xml.DocumentElement.ChildNodes.Item(kk).Name, section, false) == 0)
                    {
                        main_node = (XmlElement)m_xml.DocumentElement.ChildNodes.Item(kk);
                        if (sub_section != "")
                            foreach (XmlNode sub_node in main_node.ChildNodes)
                                if (sub_node.Name == sub_section) { main_node = (XmlElement)sub_node; break; }
                        found_main = true;
                    }
                }
                // A missing section leaves data_hash untouched and does not set the cache flag, so
                // CheckError will try MAIN again.
                if (!found_main)
                {
                    result.code = RESULT_CODES.RESULT_NORMAL;
                    // Not found is normal
                    return result;
                }

                // Extract the values.
                for (ii = 0; ii <= main_node.ChildNodes.Count - 1; ii++)
                    data_hash[main_node.ChildNodes.Item(ii).Name] = MXML.URLDecode(main_node.ChildNodes.Item(ii).InnerText);
                // Handle the caase were there are no values.
                if (main_node.ChildNodes.Count == 0)
                {
                    // A section with no children is reported as RESULT_ERROR and gets a fixed
                    // marker entry, yet the hash is still cached below.
                    result.code = RESULT_CODES.RESULT_ERROR;
                    data_hash["JOHN_SMITHS_MAGIC_VALUE_ERROR"] = "CAFFEINE IS THE SOLUTION TO FOCUS";
                }
                // Keeps a reference to the caller's hashtable, so CheckError later sees any
                // entries the caller adds or removes.
                m_data_hash = data_hash;
                m_data_hash_set_flag = true;
            }
            catch (Exception ex)
            {
                // On an exception nothing is cached, and the error is returned rather than stored.
                result.code = RESULT_CODES.RESULT_EXCEPTION;
                result.details = ex.ToString();
            }
            return result;
        }

        /// <summary>
        ///       Name: OldGetXMLArray
        ///       Date: 01/01/02
        /// Ret Val: Object
        /// </summary>
        public object[,] OldGetXMLArray(string[] headers, string sub_tag = "")
        {
            Hashtable header_hash;
            object[,] result_array = new object[1, 1];
            header_hash = new Hashtable();
            // Clears the stored status before extracting; a later failure sets it to RESULT_ERROR
            // with no details.
            m_error_code.code = RESULT_CODES.RESULT_NORMAL;
            int ii;
            int jj;
            XmlElement main_node = null;
            int kk;
            string[] str_headers;
            int header_index;
            try
            {
                str_headers = new string[headers.GetUpperBound(0) + 1];
                for (kk = 0; kk <= headers.GetUpperBound(0); kk++)
                    str_headers[kk] = headers[kk];
                // Provisional allocation sized by the root's child count; it is replaced once the
                // target node is known.
                result_array = new object[Information.UBound(str_headers, 1) + 1, m_xml.DocumentElement.ChildNodes.Count];
                // Builds a local table with the same 1-based numbering as SetHeaders, leaving
                // m_header_hash unchanged.
                for (kk = 1; kk <= Information.UBound(str_headers, 1) + 1; kk++)
                    header_hash[str_headers[kk - 1]] = Conversions.ToString(kk);
                // Find the main tag
                for (kk = 0; kk <= m_xml.DocumentElement.ChildNodes.Count - 1; kk++)
                {
                    if (Operators.CompareString(m_xml.DocumentElement.ChildNodes.Item(kk).Name, "MAIN", false) == 0)
                    {
                        main_node = (XmlElement)m_xml.DocumentElement.ChildNodes.Item(kk);
                        break;
                    }
                }
                // Extract the desired content.
                if (Operators.CompareString(sub_tag, "", false) != 0)
                {
                    // sub_tag is not "" so we must move to MAIN->SUBTAG.
                    for (kk = 0; kk <= main_node.ChildNodes.Count - 1; kk++)
                    {
                        if (Operators.CompareString(main_node.ChildNodes.Item(kk).Name, sub_tag, false) == 0)
                        {
                            main_node = (XmlElement)main_node.ChildNodes.Item(kk);
                            break;
                        }
                    }
                }
                // Allocte the space required
                if (main_node.ChildNodes.Count > 0)
                {
                    result_array = new object[Information.UBound(str_headers, 1) + 1, main_node.ChildNodes.Count];
                }
                else
                {
                    result_array = new object[1, 1];
                }
                // Extract the values.
                for (jj = 0;
                jj <= main_node.ChildNodes.Count - 1; jj++)
                {
                    for (ii = 0; ii <= main_node.ChildNodes.Item(jj).ChildNodes.Count - 1; ii++)
                    {
                        // Installed check for header level - to ensure that the index exists.
                        header_index = Conversions.ToInteger(header_hash[main_node.ChildNodes.Item(jj).ChildNodes.Item(ii).Name]);
                        // Data provided is not part of the required headers.  ie. extra data was provied in cxml that was not reqquired by client
                        if (header_index != 0)
                        {
                            result_array[header_index - 1, jj] = MXML.URLDecode(main_node.ChildNodes.Item(jj).ChildNodes.Item(ii).InnerText);
                        }
                    }
                }
                // Handle the case were there are no values.  Returning an array with one empty element
                if (main_node.ChildNodes.Count == 0)
                    result_array = new object[1, 1];
            }
            catch (Exception)
            {
                // A null headers array or a missing MAIN ends here with a 1x1 null array.
                result_array = new object[1, 1];
                m_error_code.code = RESULT_CODES.RESULT_ERROR;
            }
            return result_array;
        }

        public result_struct CheckError(string in_string = "")
        {
            Hashtable tmpHash = new Hashtable();
            result_struct result = default(result_struct);
            result.code = RESULT_CODES.RESULT_NORMAL;
            // A non-empty in_string is loaded first, which also clears the cache; an empty one
            // checks the current document.
            if (Operators.CompareString(in_string, "", false) != 0)
            {
                result = SetXML(in_string);
                if (result.code != RESULT_CODES.RESULT_NORMAL)
                    return result;
            }
            if (!m_data_hash_set_flag)
            {
                // Parses MAIN into a throwaway table only to fill the cache. If MAIN is absent the
                // call returns normal without caching, and the lookups below then read the empty
                // hash left by SetXML or the constructor.
                result = XML2Hash(ref tmpHash, "MAIN");
                if (result.code != RESULT_CODES.RESULT_NORMAL)
                    return result;
            }
            // A missing ERROR entry converts to null, which CompareString below treats as equal to
            // the empty string.
            result.details = Conversions.ToString(m_data_hash["ERROR"]);
            // A missing ERROR_CODE converts to 0 before the cast.
            result.code = (RESULT_CODES)Conversions.ToInteger(m_data_hash["ERROR_CODE"]);
            // ERROR text without an ERROR_CODE is still an error.
            if (!(Operators.CompareString(result.details, "", false) == 0) & result.code == RESULT_CODES.RESULT_NORMAL)
                result.code = RESULT_CODES.RESULT_ERROR;
            return result;
        }

        /// <summary>
        /// Loads in_string, copies MAIN's values into in_hash, which becomes the cached hash, and
        /// then lets CheckError turn its ERROR and ERROR_CODE entries into the returned result.
        /// Each step returns early on a code other than normal, so an empty MAIN stops with
        /// RESULT_ERROR from XML2Hash.
        /// </summary>
        public result_struct GetDataHash(string in_string, ref Hashtable in_hash, ref Hashtable out_hash, bool no_loading = false)
        {
            result_struct result = SetXML(in_string);
            if (result.code != RESULT_CODES.RESULT_NORMAL)
                return result;
            result = XML2Hash(ref in_hash, "MAIN");
            if (result.code != RESULT_CODES.RESULT_NORMAL)
                return result;
            result = CheckError();
            return result;
        }

        public object[,] GetURLMultiDataArray(string in_string, string[] headers, ref Hashtable data_hash, ref result_struct result, string tag_name, bool no_loading = false)
        {
            object[,] tmp_array = null;
            // Returns null without loading when the incoming result is already not normal, so
            // several calls can share one result variable and stop after the first failure.
            if (result.code != RESULT_CODES.RESULT_NORMAL)
                return tmp_array;
            result = SetXML(in_string);
            if (result.code != RESULT_CODES.RESULT_NORMAL)
                return tmp_array;
            // A null headers array keeps the table from the previous call.
            SetHeaders(headers);
            tmp_array = GetXMLMultiArray(tag_name);
            // After a successful load the stored status is normal, so this reports a failure only
            // if GetXMLMultiArray hit an exception.
            result = GetLastResult();

            return tmp_array;
        }

        /// <summary>
        /// Same guard-and-load steps as GetURLMultiDataArray, but returns the flat array from
        /// GetXMLSingleArray.
        /// </summary>
        public object[] GetURLSingleDataArray(string in_string, ref Hashtable data_hash, ref result_struct result, string tag_name, bool no_loading = false)
        {
            object[] tmp_array = null;
            if (result.code != RESULT_CODES.RESULT_NORMAL)
                return tmp_array;
            result = SetXML(in_string);
            if (result.code != RESULT_CODES.RESULT_NORMAL)
                return tmp_array;
            tmp_array = GetXMLSingleArray(tag_name);
            result = GetLastResult();
            return tmp_array;
        }

        /// <summary>
        /// Returns the element names of the first record under MAIN, or under MAIN's sub_tag child,
        /// in document order, ready for use with SetHeaders. The array is null when there are no
        /// records, and result is written only on failure.
        /// </summary>
        public string[] ExtractColumnHeaders(ref result_struct result, string sub_tag = "")
        {
            string[] result_array = null;
            int kk = 0;
            int jj = 0;
            XmlElement main_node = null;
            int ii;
            try
            {
                // Find the main tag
                for (ii = 0; ii <= m_xml.DocumentElement.ChildNodes.Count - 1; ii++)
                {
                    if (Operators.CompareString(m_xml.DocumentElement.ChildNodes.Item(ii).Name, "MAIN", false) == 0)
                    {
                        main_node = (XmlElement)m_xml.DocumentElement.ChildNodes.Item(ii);
                        break;
                    }
                }
                // Extract the desired content.
                if (Operators.CompareString(sub_tag, "", false) != 0)
                {
                    // sub_tag is not "" so we must move to MAIN->SUBTAG.
                    for (ii = 0; ii <= main_node.ChildNodes.Count - 1; ii++)
                    {
                        if (Operators.CompareString(main_node.ChildNodes.Item(ii).Name, sub_tag, false) == 0)
                        {
                            main_node = (XmlElement)main_node.ChildNodes.Item(ii);
                            break;
                        }
                    }
                }
                // Extract the values.
                if (main_node.ChildNodes.Count > 0)
                {
                    // jj stays 0, so only the first record decides the headers; fields that appear
                    // only in later records are not listed.
                    result_array = new string[main_node.ChildNodes.Item(jj).ChildNodes.Count];
                    for (kk = 0; kk <= main_node.ChildNodes.Item(jj).ChildNodes.Count - 1; kk++)
                    {
                        result_array[kk] = main_node.ChildNodes.Item(jj).ChildNodes.Item(kk).Name;
                    }
                }
            }
            catch (Exception ex)
            {
                result.code = RESULT_CODES.RESULT_ERROR;
                result.details = ex.ToString();
            }
            return result_array;
        }
    }
}
