/*
 * Reads, lists, soft-deletes and saves financial year records through the ERPEntities context, and
 * every method reports its outcome in a Result object instead of throwing. Each method opens its
 * own short-lived context, starts with IsSuccess false and sets it true only after the work
 * completes. Exceptions are caught and copied into Message and Exception. Deletion marks a record
 * inactive rather than removing it, and it is refused while active attendance rows still refer to
 * the year. Saving handles both insert and update, after first checking that no other active
 * record has the same text and year.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using ERP.Dal.Interface;
using ERP.Model;
using ERP.Common;

namespace ERP.Dal.Implemention
{
    public class FinancialYearService : IFinancialYearService
    {
        /// <summary>
        /// Method to get Financial Year by id
        /// </summary>
        /// <param name="p_FinancialYearId"></param>
        /// <returns></returns>
        public Result<FinancialYear> GetFinancialYearById(Guid p_FinancialYearId)
        {
            var result = new Result<FinancialYear>();
            try
            {
                result.IsSuccess = false;
                using (ERPEntities context = new ERPEntities())
                {
                    // Only the text and the year are filled in the projection. The query does not
                    // filter on IsActive, so a soft-deleted year can still be returned by id.
                    var financialYear = (from f in context.FinancialYearMasters
                                    where f.FinancialYearID == p_FinancialYearId
                                    select new FinancialYear()
                                    {
                                        FinancialYearText = f.FinancialYear,
                                        Year = f.Year
                                    });
                    // First throws when no row matches. An unknown id therefore ends in the catch
                    // block with IsSuccess false, rather than returning a null Data.
                    result.Data = financialYear.First();
                }
                result.IsSuccess = true;
            }
            catch (Exception ex)
            {
                result.IsSuccess = false;
                // Unlike delete and save, this path passes the raw exception message through
                // instead of a GlobalMsg text.
                result.Message = ex.Message;
                result.Exception = ex;
            }
            return result;

        }

        /// <summary>
        /// Method to get Financial Year List
        /// </summary>
        /// <reutrn></reutrn>
        public Result<List<FinancialYear>> GetFinancialYearList()
        {
            var result = new Result<List<FinancialYear>>();
            try
            {
                result.IsSuccess = false;
                using (ERPEntities context = new ERPEntities())
                {

                    // Only active rows are listed, so a year soft-deleted by
                    // DeleteFinancialYearById no longer appears here.
                    var financialYearList = (from f in context.FinancialYearMasters
                                    where f.IsActive == true
                                    select new FinancialYear()
                                    {
                                        FinancialYearId = f.FinancialYearID,
                                        FinancialYearText = f.FinancialYear,
                                        Year = f.Year

                                    });
                    // ToList runs the query while the context is still open, because enumerating
                    // it after the using block disposes the context would fail.
                    result.Data = financialYearList.ToList() ;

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
        /// Method to delete Financial year by id 
        /// </summary>
        /// <param name="p_FinancialYearId"></param>
        /// <returns></returns>
        public Result<bool> DeleteFinancialYearById(Guid p_FinancialYearId, Guid p_UserId)
        {
            var result = new Result<bool>();
            try
            {
                result.IsSuccess = false;
                using (ERPEntities context = new ERPEntities())
                {
                    // Any active attendance row for this year blocks the delete. For example, a
                    // count of 3 skips the update and returns ReferenceExistMsg with IsSuccess
                    // false.
                    var count = context.EmployeeAttendances.Where(ea=> ea.FinancialYearId == p_FinancialYearId 
                                                                    && ea.IsActive == true).Count();
                    if (count <= 0)
                    {
                        // The lookup ignores IsActive, so deleting a year that is already inactive
                        // succeeds again and refreshes ModifiedDate and ModifiedBy.
                        var financialYear = context.FinancialYearMasters.Where(f => f.FinancialYearID == p_FinancialYearId).FirstOrDefault();
                        if (financialYear != null)
                        {
                            financialYear.IsActive = false;
                            financialYear.ModifiedDate = DateTime.Now;
                            financialYear.ModifiedBy = p_UserId;
                            context.SaveChanges();
                            result.IsSuccess = true;
                        }
                        else
                            result.Message = GlobalMsg.NoRecordFoundMsg;

                    }
                    else
                        result.Message = GlobalMsg.ReferenceExistMsg;

                }

                // Data stays at the bool default of false on every failure path, so Data and
                // IsSuccess always agree.
                if (result.IsSuccess)
                    result.Data = true;
            }
            catch (Exception ex)
            {
                result.IsSuccess = false;
                // The user-facing message is replaced with the generic GlobalMsg text, while the
                // exception itself is kept in Exception.
                result.Message = GlobalMsg.ExceptionErrMsg;
                result.Exception = ex;
            }
            return result;
        }

        /// <summary>
        /// Method to Save Financial Year
        /// </summary>
        /// <param name="p_FinancialYear"></param>
        /// <param name="p_UserId"></param>
        /// <returns></returns>
        public Result<bool> SaveFinancialYear(FinancialYear p_FinancialYear, Guid p_UserId)
        {
            var result = new Result<bool>();
            try
            {
                result.IsSuccess = false;

                using (ERPEntities context = new ERPEntities())
                {
                    // The record's own id is excluded, so re-saving an unchanged year does not
                    // count as a duplicate. A clash needs both the text and the year to match an
                    // active row, such as a second active entry with the same text and the same
                    // Year.
                    var checkExist = (context.FinancialYearMasters
                        .Where(f => f.FinancialYearID != p_FinancialYear.FinancialYearId && f.FinancialYear == p_FinancialYear.FinancialYearText && f.Year == p_FinancialYear.Year
                        && f.IsActive == true)
                        .FirstOrDefault());
                    if (checkExist == null)
                    {
                        // If the id matches no row, as with an empty or unknown id, a new record
                        // is inserted under a freshly generated id, not the one passed in.
                        FinancialYearMaster financialYear = context.FinancialYearMasters.Where(f => f.FinancialYearID == p_FinancialYear.FinancialYearId).FirstOrDefault();
                        bool isNew = financialYear == null;
                        if (isNew)
                            financialYear = new FinancialYearMaster();
                        {
                            if (isNew)
                                financialYear.FinancialYearID = Guid.NewGuid();
                            financialYear.FinancialYear = p_FinancialYear.FinancialYearText;
                            financialYear.Year = p_FinancialYear.Year;
                            // Saving always sets the record active, so updating a soft-deleted
                            // year by its id restores it.
                            financialYear.IsActive = true;
                            if (isNew)
                            {
                                // CreatedDate and CreatedBy are written only on insert, and
                                // updates leave them unchanged.
                                financialYear.CreatedDate = DateTime.Now;
                                financialYear.CreatedBy = p_UserId;
                            }
                            else
                                financialYear.ModifiedBy = p_UserId;
                            financialYear.ModifiedDate = DateTime.Now;
                        }
                        // Only new entities are added. An existing one was loaded by this context
                        // and is already tracked, so SaveChanges writes its changed fields.
                        if (isNew)
                            context.FinancialYearMasters.Add(financialYear);
                        context.SaveChanges();
                        result.IsSuccess = true;
                        // Id returns the stored GUID as a string, which for an insert is the newly
                        // generated value.
                        result.Id = Convert.ToString(financialYear.FinancialYearID);
                        result.Data = true;
                    }
                    else
                    {
                        result.IsSuccess = false;
                        result.Data = false;
                        result.Message = GlobalMsg.AlreadyExistMsg;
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

       
    }
}
