/*
 * Reads and maintains holiday rows through a new ERPEntities context per call, mapping
 * HolidayMaster rows to the Holiday model. Each method wraps its outcome in a Result, with
 * IsSuccess false until the success path completes and exceptions captured instead of thrown. The
 * lists return active holidays only, either all of them or those starting inside a date range,
 * while lookup by ID ignores IsActive. Deletion is soft, clearing IsActive, and saving inserts
 * when the ID is Guid.Empty and otherwise updates the stored row.
 */
using ERP.Common;
using System;
using ERP.Dal.Interface;
using ERP.Model;
using System.Collections.Generic;
using System.Linq;

namespace ERP.Dal.Implemention
{
    public class HolidayService : IHolidayService
    {
        /// <summary>
        /// Stored dates are nullable. A missing StartDate or EndDate is replaced with DateTime.Now
        /// in the result, so callers cannot tell a missing date from the current time. Failures
        /// return ex.Message rather than the shared GlobalMsg text.
        /// </summary>
        public Result<List<Holiday>> GetHolidayList()
        {
            Result<List<Model.Holiday>> result = new Result<List<Model.Holiday>>();
            try
            {
                result.IsSuccess = false;
                using (ERPEntities erpEntities = new ERPEntities())
                {
                    var q = (from h in erpEntities.HolidayMasters
                             where h.IsActive == true
                             select new Holiday()
                             {
                                 HolidayID = h.HolidayID,
                                 Title = h.Title,
                                 Description = h.Description,
                                 StartDate = h.StartDate ?? DateTime.Now ,
                                 EndDate = h.EndDate ?? DateTime.Now
                             });
                    result.Data = q.ToList();
                }
                result.IsSuccess = true;
            }
            catch (Exception ex)
            {
                result.IsSuccess = false;
                result.Message = ex.Message;
                result.Exception = ex;
            }
            return result;
        }
        /// <summary>
        /// Both bounds are inclusive and test only StartDate. With a range of 1 to 31 March, a
        /// holiday from 28 February to 2 March is left out, while one from 31 March to 2 April is
        /// included. Rows with a null StartDate fail both comparisons and are never returned.
        /// </summary>
        public Result<List<Holiday>> GetHolidayListByDate(DateTime p_FromDate, DateTime p_ToDate)
        {
            Result<List<Model.Holiday>> result = new Result<List<Model.Holiday>>();
            try
            {
                result.IsSuccess = false;
                using (ERPEntities erpEntities = new ERPEntities())
                {
                    var q = (from h in erpEntities.HolidayMasters
                             where h.IsActive == true && h.StartDate >= p_FromDate && h.StartDate <= p_ToDate
                             select new Holiday()
                             {
                                 // Only Title and the two dates are filled, so in these results
                                 // HolidayID stays Guid.Empty and Description stays null.
                                 Title = h.Title,
                                 StartDate = h.StartDate ?? DateTime.Now,
                                 EndDate = h.EndDate ?? DateTime.Now
                             });
                    result.Data = q.ToList();
                }
                result.IsSuccess = true;
            }
            catch (Exception ex)
            {
                result.IsSuccess = false;
                result.Message = ex.Message;
                result.Exception = ex;
            }
            return result;
        }        
        public Result<bool> DeleteHolidayById(Guid p_HolidayId, Guid p_UserId)
        {
            Result<bool> result = new Result<bool>();
            try
            {
                result.IsSuccess = false;
                using (ERPEntities erpEntities = new ERPEntities())
                {
                    var q = (from h in erpEntities.HolidayMasters
                             where h.HolidayID == p_HolidayId
                             select h).FirstOrDefault();
                    // There is no reference check and no IsActive filter, so deleting an inactive
                    // holiday again only refreshes the modified fields.
                    if (q != null)
                    {
                        q.IsActive = false;
                        q.ModifiedDate = DateTime.Now;
                        q.ModifiedBy = p_UserId;

                        erpEntities.SaveChanges();

                        result.IsSuccess = true;
                    }
                    else
                    {
                        result.Message = GlobalMsg.NoRecordFoundMsg;
                    }
                }
                // Data becomes true only after SaveChanges succeeded; otherwise it keeps the
                // default false.
                if (result.IsSuccess) 
                {
                    result.Data = true;
                }
            }
            catch (Exception ex)
            {
                result.IsSuccess = false;
                result.Message = GlobalMsg.ExceptionErrMsg;
                result.Exception = ex;
            }
            return result;
        }
        public Result<Holiday> GetHolidayById(Guid p_HolidayId)
        {
            Result<Model.Holiday> result = new Result<Model.Holiday>();
            try
            {
                result.IsSuccess = false;
                using (ERPEntities erpEntities = new ERPEntities())
                {
                    // Only the ID is matched, so a deleted holiday is still found.
                    var q = (from h in erpEntities.HolidayMasters
                             where h.HolidayID == p_HolidayId
                             select new Model.Holiday()
                             {
                                 HolidayID = h.HolidayID,
                                 Title = h.Title,
                                 Description = h.Description,
                                 StartDate = h.StartDate ?? DateTime.Now,
                                 EndDate = h.EndDate ?? DateTime.Now
                             });
                    var l = q.FirstOrDefault();
                    if (l != null)
                    {
                        result.IsSuccess = true;
                        result.Data = l;
                    }
                    else
                    {
                        result.Message = GlobalMsg.NoRecordFoundMsg;
                    }
                }
            }
            catch (Exception ex)
            {
                result.IsSuccess = false;
                result.Message = GlobalMsg.ExceptionErrMsg;
                result.Exception = ex;
            }
            return result;
        }

        public Result<bool> SaveHoliday(Holiday p_Holiday, Guid p_UserId)
        {
            Result<bool> result = new Result<bool>();
            try
            {
                result.IsSuccess = false;
                using (ERPEntities erpEntities = new ERPEntities())
                {
                    // No duplicate check runs before saving, so two holidays may share a title or
                    // dates.
                    var q = new HolidayMaster();
                    if (p_Holiday.HolidayID == Guid.Empty)
                    {
                        q.HolidayID = Guid.NewGuid();
                        q.IsActive = true;
                        q.CreatedDate = DateTime.Now;
                        q.CreatedBy = p_UserId;
                        q.ModifiedDate = DateTime.Now;                        
                    }
                    else
                    {
                        // The existing row is loaded into the same context and tracked, so
                        // assigning its fields is enough for SaveChanges. An unknown ID yields
                        // null, the next line throws and the result carries ExceptionErrMsg.
                        q = erpEntities.HolidayMasters.Where(h => h.HolidayID == p_Holiday.HolidayID).FirstOrDefault();                        
                        q.ModifiedDate = DateTime.Now;
                        q.ModifiedBy = p_UserId;
                    }
                    q.Title = p_Holiday.Title;
                    q.Description = p_Holiday.Description;
                    q.StartDate = p_Holiday.StartDate;
                    q.EndDate = p_Holiday.EndDate;
                    // Add runs only for a new holiday, after all its fields are set.
                    if (p_Holiday.HolidayID == Guid.Empty)
                    {
                        erpEntities.HolidayMasters.Add(q);
                    }
                    erpEntities.SaveChanges();

                    result.IsSuccess = true;
                    // Id returns the saved key as a string, including the ID generated for a new
                    // holiday.
                    result.Id = Convert.ToString(q.HolidayID);
                    result.Data = true;
                }
            }
            catch (Exception ex)
            {
                result.IsSuccess = false;
                result.Message = GlobalMsg.ExceptionErrMsg;
                result.Exception = ex;
            }
            return result;
        }
    }
}
