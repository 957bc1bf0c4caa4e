/*
 * ICachedReport component that supplies the Crystal Reports cache with a new A4_jp report whenever
 * it asks for one. The report is marked cacheable, keeps the default timeout and does not share
 * database logon information; all setters ignore input, so none of this changes at run time.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Runtime.Serialization;
using CrystalDecisions.ReportSource;
using CrystalDecisions.Shared;
using CrystalDecisions.CrystalReports.Engine;
using ExportOptions = CrystalDecisions.Shared.ExportOptions;

namespace RIB_Belt
{
    [ToolboxBitmap(typeof(ExportOptions), "report.bmp")]
    public class CachedA4_jp : Component, ICachedReport
    {
        public CachedA4_jp()
        {
        }
        public virtual bool IsCacheable
        {
            get
            {
                return true;
            }
            set { }
        }

        public virtual bool ShareDBLogonInfo
        {
            get
            {
                return false;
            }
            set { }
        }

        /// <summary>
        /// The library default timeout; the empty setter keeps it from being changed.
        /// </summary>
        public virtual TimeSpan CacheTimeOut
        {
            get
            {
                return CachedReportConstants.DEFAULT_TIMEOUT;
            }
            set { }
        }

        /// <summary>
        /// Builds a separate A4_jp per call and hands it this component's Site.
        /// </summary>
        public virtual ReportDocument CreateReport()
        {
            A4_jp rpt = new A4_jp();
            rpt.Site = Site;
            return rpt;
        }

        public virtual string GetCustomizedCacheKey(RequestContext request)
        {
            string key = null;
            // The default is to let CR generate a cache key.
            return key;
        }

    }
}
