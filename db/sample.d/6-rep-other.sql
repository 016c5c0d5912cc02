-- The sample book's report group (089 frmManageReportGroups, frmRunReportGroup): a master group with the balance sheet
-- and the AP aging report (built-in reports are placed as -ReportID), as ReportGroup.Save writes it. The tables the report
-- runner's jobs fill are emptied first, so a reload starts clean.
TRUNCATE UserReportDefinitions, UserReportDefinitionColumns, URDColumnSettings, URDProperties, ReportGroups, ReportGroupOverrides,
         ReportGroup_Reports, ReportParams, Client_Reports RESTART IDENTITY;
INSERT INTO ReportGroups (ReportGroupName, CoverSheetID, IsDeleted, UserID) VALUES ('Monthly Board Package', -1, false, 1);
INSERT INTO ReportGroup_Reports (ReportGroupID, ReportID, ClientID, DisplayIndex, Removed, IsDeleted, UserID, Alias)
SELECT g.ReportGroupID, x.ReportID, 0, x.DisplayIndex, false, false, 1, ''
FROM ReportGroups g, (VALUES (-2, 0), (-7, 1)) x(ReportID, DisplayIndex) WHERE g.ReportGroupName = 'Monthly Board Package';
