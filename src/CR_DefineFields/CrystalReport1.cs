/*
 * Wraps a Crystal report file as a typed report class and pairs it with a component that hands out
 * new instances for report caching. CrystalReport1 names its report resource and exposes its five
 * sections and six parameter fields by fixed position in the base class collections.
 * CachedCrystalReport1 implements ICachedReport with fixed settings: it is always cacheable, never
 * shares database logon information, uses the default timeout, and supplies no custom cache key.
 * Its CreateReport builds a fresh CrystalReport1 on each call and gives it this component's Site.
 */
using System;
using System.Drawing;
using CrystalDecisions.CrystalReports.Engine;
using CrystalDecisions.Shared;
using System.ComponentModel;
using CrystalDecisions.ReportSource;

namespace CR_DefineFields
{
    /// <summary>
    /// All of its state comes from the ReportClass base, and every accessor reads by position. If
    /// the sections or parameters in the report file are reordered, the same property returns a
    /// different item without any error.
    /// </summary>
    public class CrystalReport1 : ReportClass
    {
        public CrystalReport1()
        {
        }

        /// <summary>
        /// Returns the name of the embedded report resource.
        /// </summary>
        public override string ResourceName
        {
            get
            {
                // This must match the report file's name, because it is the only link between this
                // class and its layout.
                return "CrystalReport1.rpt";
            }
            // The setter discards any value, so the resource name cannot be changed at runtime.
            set {}
        }
        

             
                /// <summary>
                /// Both attributes hide these accessors from the property grid and keep the
                /// designer from serializing them, since they are computed from ReportDefinition
                /// rather than stored.
                /// </summary>
                [Browsable(false)]
                [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
                public CrystalDecisions.CrystalReports.Engine.Section ReportHeaderSection1
                {
                    get
                    {
                        // Section order is report header 0, page header 1, details 2, report
                        // footer 3, then page footer 4.
                        return this.ReportDefinition.Sections[0];
                    }
                }
                
                [Browsable(false)]
                [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
                public CrystalDecisions.CrystalReports.Engine.Section PageHeaderSection1
                {
                    get
                    {
                        return this.ReportDefinition.Sections[1];
                    }
                }
                
                [Browsable(false)]
                [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
                public CrystalDecisions.CrystalReports.Engine.Section DetailSection1
                {
                    get
                    {
                        return this.ReportDefinition.Sections[2];
                    }
                }
                
                [Browsable(false)]
                [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
                public CrystalDecisions.CrystalReports.Engine.Section ReportFooterSection1
                {
                    get
                    {
                        return this.ReportDefinition.Sections[3];
                    }
                }
                
                /// <summary>
                /// The page footer is last, at index 4, after the report footer at index 3, which
                /// is not the top-to-bottom page order.
                /// </summary>
                [Browsable(false)]
                [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
                public CrystalDecisions.CrystalReports.Engine.Section PageFooterSection1
                {
                    get
                    {
                        return this.ReportDefinition.Sections[4];
                    }
                }


                
                /// <summary>
                /// The six parameter accessors map one-to-one onto DataDefinition.ParameterFields
                /// indexes 0 to 5. For example, Parameter_myParaField3 reads index 2.
                /// </summary>
                [Browsable(false)]
                [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]



                public CrystalDecisions.Shared.IParameterField Parameter_myParaField1 
                { 
                    get 
                    { 
                        return this.DataDefinition.ParameterFields[0]; 
                    } 
                }
                
                [Browsable(false)]
                [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
                public CrystalDecisions.Shared.IParameterField Parameter_myParaField2 
                { 
                    get 
                    { 
                        return this.DataDefinition.ParameterFields[1]; 
                    } 
                }
                
                [Browsable(false)]
                [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
                public CrystalDecisions.Shared.IParameterField Parameter_myParaField3 
                { 
                    get 
                    { 
                        return this.DataDefinition.ParameterFields[2]; 
                    } 
                }
                
                [Browsable(false)]
                [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
                public CrystalDecisions.Shared.IParameterField Parameter_myParaField4 
                { 
                    get 
                    { 
                        return this.DataDefinition.ParameterFields[3]; 
                    } 
                }
                
                [Browsable(false)]
                [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
                public CrystalDecisions.Shared.IParameterField Parameter_myParaField5 
                { 
                    get 
                    { 
                        return this.DataDefinition.ParameterFields[4]; 
                    } 
                }
                
                [Browsable(false)]
                [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
                public CrystalDecisions.Shared.IParameterField Parameter_myParaField6 
                { 
                    get 
                    { 
                        return this.DataDefinition.ParameterFields[5]; 
                    } 
                }
    }
    
    /// <summary>
    /// The toolbox icon is loaded from the report.bmp resource in the assembly that defines
    /// ExportOptions.
    /// </summary>
    [ToolboxBitmap(typeof(CrystalDecisions.Shared.ExportOptions), "report.bmp")]
    public class CachedCrystalReport1 : Component, ICachedReport
    {
        public CachedCrystalReport1()
        {
        }

        /// <summary>
        /// Gets or sets a value indicating whether the report can be cached.
        /// </summary>
        /// <returns>true if the report can be cached; otherwise, false.
        ///     </returns>
        public virtual bool IsCacheable
        {
            // The value is fixed, so reports from this component can always be cached.
            get
            {
                return true;
            }
            // Assignments are ignored, so callers cannot turn caching off through this property.
            set {}
        }

        /// <summary>
        /// Gets or sets a value indicating whether the logon information is shared between all the report documents.
        /// </summary>
        /// <returns>true if the logon information is shared; otherwise, false.
        ///     </returns>
        public virtual bool ShareDBLogonInfo
        {
            // Returning false means each created report keeps its own database logon information.
            get
            {
                return false;
            }
            set {}
        }

        /// <summary>
        /// Gets or sets the default time specifying how long the report should be kept in the cache.
        /// </summary>
        /// <returns>The amount of time a caller can wait before refreshing the cached report. </returns>
        public virtual TimeSpan CacheTimeOut
        {
            // Uses the shared default constant, and the empty setter means a custom timeout cannot
            // be stored.
            get
            {
                return CachedReportConstants.DEFAULT_TIMEOUT;
            }
            set {}
        }

        /// <summary>
        /// Creates the Report Document.
        /// </summary>
        /// <returns>A ReportDocument. </returns>
        public virtual ReportDocument CreateReport()
        {
            // Each call builds a new report object, so separate callers never share one document
            // instance.
            CrystalReport1 rptDoc = new CrystalReport1();
            // Copying the Site places the new report in the same container and design context as
            // this component.
            rptDoc.Site = this.Site;
            return rptDoc;
        }

        /// <summary>
        /// Gets the customized key to be used for caching the report.
        /// </summary>
        /// <returns>A string that represents the customized cache key. </returns>
        public virtual string GetCustomizedCacheKey(RequestContext request)
        {
            // Returning null supplies no request-specific key, so the key does not vary with the
            // RequestContext.
            return null;
        }


    }
}
