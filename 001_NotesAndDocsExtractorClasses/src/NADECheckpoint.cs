using System;
using System.Collections.Generic;
using System.IO;
using System.Web.Script.Serialization;

namespace NotesAndDocsExtractor.Classes
{
    /// <summary>
    /// Manages checkpoint state for resumable Notes & Docs extraction
    /// </summary>
    public class NADECheckpoint
    {
        /// <summary>
        /// The sets are the live lookup state and are kept out of the JSON; the public lists below
        /// are the serialized copies, refreshed only in Save.
        /// </summary>
        [ScriptIgnore]
        private HashSet<string> mProcessedItemsSet;
        [ScriptIgnore]
        private HashSet<string> mCompletedSectionsSet;

        /// <summary>
        /// Public get/set properties are what JavaScriptSerializer writes and reads back, so
        /// renaming one orphans that value in existing checkpoint files.
        /// </summary>
        public int ClientID { get; set; }
        public DateTime StartTime { get; set; }
        public DateTime LastUpdated { get; set; }
        public string FolderPath { get; set; }

        // Process-specific checkpoints
        public List<string> ProcessedItems { get; set; }
        public List<string> CompletedSections { get; set; }

        // Track total items processed for progress reporting
        public Dictionary<string, int> Stats { get; set; }

        /// <summary>
        /// JavaScriptSerializer calls this constructor before filling properties, so the sets
        /// always exist even when the file has no list data.
        /// </summary>
        public NADECheckpoint()
        {
            ClientID = 0;
            StartTime = DateTime.Now;
            LastUpdated = DateTime.Now;
            FolderPath = "";
            ProcessedItems = new List<string>();
            CompletedSections = new List<string>();
            Stats = new Dictionary<string, int>();
            mProcessedItemsSet = new HashSet<string>();
            mCompletedSectionsSet = new HashSet<string>();
        }

        /// <summary>
        /// Get the checkpoint file path for a specific folder
        /// </summary>
        public static string GetCheckpointPath(string folderPath)
        {
            // One checkpoint file per export folder, so runs into different folders keep separate
            // progress.
            return Path.Combine(folderPath, "NADECheckpoint.json");
        }

        /// <summary>
        /// Load checkpoint from disk
        /// </summary>
        public static NADECheckpoint Load(string folderPath)
        {
            // Any failure (unreadable file, bad JSON) returns null, the same as no checkpoint, so
            // the caller starts a fresh run rather than stopping.
            try
            {
                string checkpointFile = GetCheckpointPath(folderPath);
                if (!File.Exists(checkpointFile))
                    return null;

                string json = File.ReadAllText(checkpointFile);
                var serializer = new JavaScriptSerializer { MaxJsonLength = int.MaxValue };
                var checkpoint = serializer.Deserialize<NADECheckpoint>(json);
                if (checkpoint == null)
                    return null;

                // Rebuild the lookup sets from the deserialized lists; a file missing either list
                // or Stats yields empty collections instead of null.
                checkpoint.mProcessedItemsSet = new HashSet<string>(checkpoint.ProcessedItems ?? new List<string>());
                checkpoint.mCompletedSectionsSet = new HashSet<string>(checkpoint.CompletedSections ?? new List<string>());
                if (checkpoint.Stats == null)
                    checkpoint.Stats = new Dictionary<string, int>();

                return checkpoint;
            }
            catch
            {
                return null;
            }
        }

        /// <summary>
        /// Save checkpoint to disk
        /// </summary>
        public bool Save()
        {
            try
            {
                // Copy the sets into the serialized lists first; without this the file would hold
                // whatever lists were loaded or created earlier, not the current progress.
                ProcessedItems = new List<string>(mProcessedItemsSet);
                CompletedSections = new List<string>(mCompletedSectionsSet);
                LastUpdated = DateTime.Now;

                var serializer = new JavaScriptSerializer { MaxJsonLength = int.MaxValue };
                // MaxJsonLength is raised so a large processed-item list does not exceed the
                // serializer's default limit.
                string json = serializer.Serialize(this);

                // If FolderPath is still empty, the file goes to the current working directory.
                File.WriteAllText(GetCheckpointPath(FolderPath), json);
                return true;
            }
            catch
            {
                // Don't throw - just continue
                return false;
            }
        }

        /// <summary>
        /// Check if an item has already been processed
        /// </summary>
        public bool IsItemProcessed(string itemType, int itemID)
        {
            // Keys combine type and ID, e.g. "Violation_42", so the same ID under two item types
            // counts as two items. Callers must use the same itemType spelling when checking and
            // marking.
            string key = $"{itemType}_{itemID}";
            return mProcessedItemsSet.Contains(key);
        }

        /// <summary>
        /// Mark an item as processed
        /// </summary>
        public void MarkItemProcessed(string itemType, int itemID)
        {
            string key = $"{itemType}_{itemID}";
            // Adding a key already present is a no-op, so marking the same item twice leaves
            // ProcessedCount unchanged.
            mProcessedItemsSet.Add(key);
        }

        /// <summary>
        /// Check if a major section is completed
        /// </summary>
        public bool IsSectionCompleted(string sectionKey)
        {
            return mCompletedSectionsSet.Contains(sectionKey);
        }

        /// <summary>
        /// Mark a major section as completed
        /// </summary>
        public void MarkSectionCompleted(string sectionKey)
        {
            mCompletedSectionsSet.Add(sectionKey);
        }

        /// <summary>
        /// Increment a stat counter
        /// </summary>
        public void IncrementStat(string statName)
        {
            // A stat that has never been incremented starts at 1.
            if (Stats.ContainsKey(statName))
                Stats[statName]++;
            else
                Stats[statName] = 1;
        }

        /// <summary>
        /// Delete checkpoint file (at end of successful run)
        /// </summary>
        public void Delete()
        {
            try
            {
                string checkpointFile = GetCheckpointPath(FolderPath);
                if (File.Exists(checkpointFile))
                    File.Delete(checkpointFile);
            }
            catch
            {
                // Silently fail
            }
        }

        /// <summary>
        /// Get count of processed items
        /// </summary>
        public int ProcessedCount { get { return mProcessedItemsSet.Count; } }
    }
}
