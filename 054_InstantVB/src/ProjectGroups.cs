/*
 * Keeps named project groups, each holding a list of C# project files paired with a list of VB
 * target folders, in a static Hashtable. The table is saved as a binary-serialized file in the
 * current working directory. The static constructor loads that file the first time the class is
 * used. A legacy .txt file is first renamed to the .dat name, and an unreadable file is moved
 * aside after warning the user. The add, rename and delete methods change only the in-memory
 * table, so nothing reaches disk until SaveAll runs. Entry i of one list always belongs with entry
 * i of the other, because entries are added and removed in pairs.
 */
using System.IO;
using System.Collections;
using System.Runtime.Serialization.Formatters.Binary;
using System.Text;
using System.Windows.Forms;
using System;
using System.Collections.Specialized;


class ProjectGroups
{
    /// <summary>
    /// Full path of the groups .dat file. It stays empty if the working directory cannot be read.
    /// </summary>
    static string m_sGroupsPathAndFile;
	/// <summary>
	/// Keys are group names and values are ProjectPaths instances. BinaryFormatter serializes and
	/// deserializes this whole table.
	/// </summary>
	static Hashtable m_oGroups;
	
    /// <summary>
    /// Marked serializable because its instances are stored inside the Hashtable that
    /// BinaryFormatter writes and reads.
    /// </summary>
    [Serializable]
    internal class ProjectPaths
    {
        /// <summary>
        /// Parallel to oVBFolders: the VB folder at the same index is the target for this project
        /// file.
        /// </summary>
        internal StringCollection oCSharpProjectFiles = new StringCollection();
        internal StringCollection oVBFolders = new StringCollection();
    }

    static ProjectGroups()
    {
        m_sGroupsPathAndFile = "";

        m_oGroups = new Hashtable();

        // Get groups path:
        string sPath = "";
        try
        {
            sPath = Directory.GetCurrentDirectory();
        }
        catch (Exception ex)
        {
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning);
            MessageBox.Show("Instant VB could not retrieve its current working directory - this is needed to store project groups information", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
            // Returning here leaves the table empty and the file path empty, so no load is
            // attempted.
            return;
        }

        m_sGroupsPathAndFile = sPath + @"\Instant_VB_Groups.dat";

        // Move old-format file to new-format file:
        try
        {
            // The legacy file is only renamed, not converted, so the deserializer below reads its
            // bytes as if they were binary. File.Move throws if the .dat file already exists, and
            // the catch ignores that.
            string sOldFile = sPath + @"\Instant_VB_Groups.txt";
            if (File.Exists(sOldFile))
                File.Move(sOldFile, m_sGroupsPathAndFile);
        }
        catch
        {
            // If it doesn't exist, then don't worry.
        }

        if (File.Exists(m_sGroupsPathAndFile))
        {
        	StreamReader oRead = null;
            try
            {
				FileStream oFileStream = new FileStream(m_sGroupsPathAndFile, FileMode.Open, FileAccess.Read);
				oRead = new StreamReader(oFileStream, System.Text.Encoding.Default);
                BinaryFormatter oBinFormatter = new BinaryFormatter();
                Stream oStream = oRead.BaseStream;
                // Rewinds to the start so the whole stream goes to the deserializer.
                oStream.Seek(0, SeekOrigin.Begin);

                // Replaces the empty table only if the read and the cast both succeed. On failure
                // the empty table from above remains.
                m_oGroups = (Hashtable)(oBinFormatter.Deserialize(oStream));
                
                oRead.Close();
            }
            catch (Exception ex)
            {
            	if (oRead != null)
                	oRead.Close();
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                MessageBox.Show("Instant VB could not retrieve the existing project groups information", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                // Get rid of current file so Instant VB doesn't think there are groups defined:
                try
                {
                    // Renaming the unreadable file stops the next start from failing on it again.
                    // A failed rename is ignored.
                    string sCorruptedGroups = sPath + @"\OLD_Instant_VB_Groups.dat";
                    File.Move(m_sGroupsPathAndFile, sCorruptedGroups);
                }
                catch
                {
                }
            }
        }
    }
    
    internal static void SaveAll()
    {
        // Write out to file:
    	FileStream oFileStream = new FileStream(m_sGroupsPathAndFile, FileMode.Create, FileAccess.Write);
        StreamWriter oWrite = new StreamWriter(oFileStream, System.Text.Encoding.Default);
        BinaryFormatter oBinFormatter = new BinaryFormatter();

        // The FileMode.Create stream above truncates any existing file, so the whole current table
        // replaces the previous contents.
        oBinFormatter.Serialize(oWrite.BaseStream, m_oGroups);

        oWrite.Close();
    }

    internal static void DeleteGroup(string sProjectGroup)
    {
        if (m_oGroups.ContainsKey(sProjectGroup))
            m_oGroups.Remove(sProjectGroup);
    }
    
    internal static bool GroupExists(string sProjectGroup)
    {
        return m_oGroups.ContainsKey(sProjectGroup);
    }
    
    internal static void RenameGroup(string sOldName, string sNewName)
    {
        // Nothing happens if the old name is missing or the new name is already taken.
        if (m_oGroups.ContainsKey(sOldName) && !(m_oGroups.ContainsKey(sNewName)))
        {
            // The new wrapper reuses the same two list instances as the old entry rather than
            // copying them.
            ProjectPaths oProjectFiles = new ProjectPaths();
            ProjectPaths oPreviousFiles = (ProjectPaths)(m_oGroups[sOldName]);

            oProjectFiles.oCSharpProjectFiles = oPreviousFiles.oCSharpProjectFiles;
            oProjectFiles.oVBFolders = oPreviousFiles.oVBFolders;

            // The old key is removed only after the new key has been added.
            m_oGroups.Add(sNewName, oProjectFiles);
            m_oGroups.Remove(sOldName);
        }
    }

    internal static void AddGroup(string sProjectGroup)
    {
        if (!m_oGroups.ContainsKey(sProjectGroup))
            m_oGroups.Add(sProjectGroup, new ProjectPaths());
    }

    // Adds a C# project file to the specified group, along with the corresponding VB target folder.
    internal static void AddProjectToGroup(string sProjectGroup, string sCSharpSourceProjectFile, string sVBTargetPath)
    {
        // A group that does not exist yet is created on demand.
        if (!m_oGroups.ContainsKey(sProjectGroup))
            m_oGroups.Add(sProjectGroup, new ProjectPaths());

        // A project file already in the group is skipped, and its existing VB folder is left
        // unchanged.
        if (!((ProjectPaths)m_oGroups[sProjectGroup]).oCSharpProjectFiles.Contains(sCSharpSourceProjectFile))
        {
            ((ProjectPaths)m_oGroups[sProjectGroup]).oCSharpProjectFiles.Add(sCSharpSourceProjectFile);
            ((ProjectPaths)m_oGroups[sProjectGroup]).oVBFolders.Add(sVBTargetPath);
        }
    }
    
    internal static bool GroupContainsProjectFile(string sProjectGroup, string sCSharpSourceProjectFile)
    {
        // The group must exist. Hashtable returns null for an unknown key, and the member access
        // would then throw.
        return ((ProjectPaths)m_oGroups[sProjectGroup]).oCSharpProjectFiles.Contains(sCSharpSourceProjectFile);
    }

    internal static void DeleteProjectFromGroup(string sProjectGroup, string sCSharpSourceProjectFile)
    {
        if (!m_oGroups.ContainsKey(sProjectGroup))
            return;

        // IndexOf returns -1 when the file is absent. Removing at the same index in both lists
        // keeps the pairs aligned.
        int i = ((ProjectPaths)m_oGroups[sProjectGroup]).oCSharpProjectFiles.IndexOf(sCSharpSourceProjectFile);
        if (i > -1)
        {
            ((ProjectPaths)m_oGroups[sProjectGroup]).oCSharpProjectFiles.RemoveAt(i);
            ((ProjectPaths)m_oGroups[sProjectGroup]).oVBFolders.RemoveAt(i);
        }
    }

    internal static ProjectPaths GroupProjects(string sProjectGroup) 
    {
        // Returns the live entry, so changes made by the caller alter the table directly. Returns
        // null for an unknown group.
        return ((ProjectPaths)m_oGroups[sProjectGroup]);
    }
    
    internal static ArrayList SortedGroups
    {
    	get
        {
            ArrayList oSorted = new ArrayList();
            foreach (object oKey in m_oGroups.Keys)
                oSorted.Add(oKey.ToString());
            // Sorts with the default string comparer, so group names appear in culture-aware
            // alphabetical order.
            if (oSorted.Count > 0)
                oSorted.Sort();
            return oSorted;
        }
    }

    internal static ICollection SavedGroups
    {
    	// Exposes the table's live key collection without copying or sorting it.
    	get { return m_oGroups.Keys; }
    }
}
