-- The rows the start and the jobs need: one organization and unit, its currency and country, an
-- administrator (persona security user, password, organization unit, group, access points),
-- the application parameters read at start, the subsystems and the codes the customer, order
-- and product jobs look up, and where the address-quality service and the reporting server of
-- the third-party interfaces listen (their stand-ins in stubs/ on this machine). The
-- administrator signs in as ADMIN with the password calnenix; its stored password is SHA-1 over
-- the user id in lower case and the password, as the program computes it.

INSERT INTO app_currency (currency_code, descr, currency_symbol, currency_precision, addoper) VALUES
  ('USD', 'US Dollar', '$', 2, 'ADMIN');
INSERT INTO app_exchange_rate (base_currency_code, currency_code, xrate, xrate_date, addoper) VALUES
  ('USD', 'USD', 1, DATE '2000-01-01', 'ADMIN');
INSERT INTO app_country (country_code, country_descr, active_flag, validate_state_flag, validate_postal_code_flag, currency_code, iso2_country_code, display_order, addoper) VALUES
  ('USA', 'United States', 'Y', 'N', 'N', 'USD', 'US', 1, 'ADMIN');
-- Canadian addresses go through the address-quality service.
INSERT INTO app_country (country_code, country_descr, active_flag, validate_state_flag, validate_postal_code_flag, iso2_country_code, display_order, address_interface, addoper) VALUES
  ('CAN', 'Canada', 'Y', 'N', 'N', 'CA', 2, 'UNIVERSAL_ADDRESS', 'ADMIN');

INSERT INTO app_organization (org_id, org_name, currency_code, default_country_code, fiscal_year_end, addoper) VALUES
  ('CALNENIX', 'CALNENIX Association', 'USD', 'USA', 12, 'ADMIN');
INSERT INTO app_org_unit (org_id, org_unit_id, org_unit_name, active_flag, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'CALNENIX Association', 'Y', 'ADMIN');

INSERT INTO psm_user (user_id, user_name, description, active_flag, super_user_flag, locked_flag, network_account_flag, password_change_req_flag, addoper) VALUES
  ('ADMIN', 'Administrator', 'Administrator', 'Y', 'Y', 'N', 'N', 'N', 'ADMIN');
INSERT INTO psm_user_password (user_id, password) VALUES
  ('ADMIN', '\xea7d01c175e81a140b653f2fb2591c3363798f18');
INSERT INTO psm_orgunit_member (user_id, org_id, org_unit_id, default_flag, addoper) VALUES
  ('ADMIN', 'CALNENIX', 'CALNENIX', 'Y', 'ADMIN');
INSERT INTO psm_group (group_id, group_name, group_description, active_flag, org_id, org_unit_id, addoper) VALUES
  ('ADMIN', 'Administrators', 'Administrators', 'Y', 'CALNENIX', 'CALNENIX', 'ADMIN');
INSERT INTO psm_group_member (group_id, user_id, org_id, org_unit_id, addoper) VALUES
  ('ADMIN', 'ADMIN', 'CALNENIX', 'CALNENIX', 'ADMIN');
INSERT INTO psm_accesspoint (accesspoint_code, accesspoint_descr, active_flag, administrative_flag, addoper) VALUES
  ('WEBSERVICE', 'Web service access', 'Y', 'N', 'ADMIN'),
  ('EDITBATCH', 'Edit batches', 'Y', 'N', 'ADMIN'),
  ('POSTBATCH', 'Post batches', 'Y', 'N', 'ADMIN');
INSERT INTO psm_accesspoint_permission (group_id, accesspoint_code, org_id, org_unit_id, addoper) VALUES
  ('ADMIN', 'WEBSERVICE', 'CALNENIX', 'CALNENIX', 'ADMIN'),
  ('ADMIN', 'EDITBATCH', 'CALNENIX', 'CALNENIX', 'ADMIN'),
  ('ADMIN', 'POSTBATCH', 'CALNENIX', 'CALNENIX', 'ADMIN');

INSERT INTO app_parameter (subsystem, parameter_name, parameter_value, description, addoper) VALUES
  ('CUS', 'CUSTOMER_ID_LENGTH', '12', 'Length of a master customer id', 'ADMIN'),
  ('CUS', 'CUSTOMER_ID_PREFIX', '', 'Prefix of new master customer ids', 'ADMIN'),
  ('CUS', 'CHECKDUPLEMAIL', 'N', 'Check duplicate e-mail addresses', 'ADMIN'),
  ('CUS', 'ONLINE_DUP_CUST_CHECK', 'N', 'Check for duplicate customers on save', 'ADMIN'),
  ('CUS', 'USE_HOUSEHOLDING', 'N', 'Use households', 'ADMIN'),
  ('APP', 'ADRINTERFACEINDICATOR', 'N', 'Address validation interface installed', 'ADMIN'),
  ('APP', 'DEFAULT_MAX_QUERY_SIZE', '1000', 'Largest number of rows a query returns', 'ADMIN'),
  ('APP', 'MULTI_ORG_SWITCH', 'N', 'Switch between organizations', 'ADMIN'),
  ('APP', 'PASSWORD_EXPIRATION_PERIOD', '90', 'Days a password stays valid', 'ADMIN'),
  ('APP', 'GDPR_ENABLE', 'N', 'GDPR consent tracking', 'ADMIN'),
  ('ORD', 'ORDERVIEWMONTHLIMIT', '3', 'Months of orders shown', 'ADMIN');

INSERT INTO app_subsystem (subsystem, subsystem_name, active_flag, financial_flag, product_flag, addoper) VALUES
  ('APP', 'Application', 'Y', 'N', 'N', 'ADMIN'),
  ('CUS', 'Customers', 'Y', 'N', 'N', 'ADMIN'),
  ('ORD', 'Orders', 'Y', 'Y', 'N', 'ADMIN'),
  ('FAR', 'Accounts Receivable', 'Y', 'Y', 'N', 'ADMIN'),
  ('INV', 'Inventory', 'Y', 'Y', 'Y', 'ADMIN'),
  ('MISC', 'Miscellaneous', 'Y', 'Y', 'Y', 'ADMIN');

INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('CUS', 'CUSTOMER_CLASS', 'Customer class', 'Y', 'Y', 'INDIV', 'ADMIN'),
  ('CUS', 'CUSTOMER_STATUS', 'Customer status', 'Y', 'Y', 'ACTIVE', 'ADMIN'),
  ('CUS', 'ADDRESS_TYPE', 'Address type', 'Y', 'Y', 'HOME', 'ADMIN'),
  ('CUS', 'ADDRESS_STATUS', 'Address status', 'Y', 'Y', 'GOOD', 'ADMIN'),
  ('ORD', 'ORDER_STATUS', 'Order status', 'Y', 'Y', 'A', 'ADMIN'),
  ('ORD', 'ORDER_METHOD', 'Order method', 'Y', 'Y', 'MAIL', 'ADMIN'),
  ('ORD', 'PRODUCT_STATUS', 'Product status', 'Y', 'Y', 'A', 'ADMIN'),
  ('INV', 'PRODUCT_TYPE', 'Product type', 'Y', 'Y', 'STOCK', 'ADMIN'),
  ('INV', 'LINE_STATUS', 'Line status', 'Y', 'Y', 'A', 'ADMIN'),
  ('INV', 'FULFILL_STATUS', 'Fulfillment status', 'Y', 'Y', 'A', 'ADMIN'),
  ('MISC', 'PRODUCT_TYPE', 'Product type', 'Y', 'Y', 'MISC', 'ADMIN'),
  ('MISC', 'LINE_STATUS', 'Line status', 'Y', 'Y', 'A', 'ADMIN'),
  ('MISC', 'FULFILL_STATUS', 'Fulfillment status', 'Y', 'Y', 'A', 'ADMIN');

INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('CUS', 'CUSTOMER_CLASS', 'INDIV', 'Individual', 1, 'Y', 'Y', 'ADMIN'),
  ('CUS', 'CUSTOMER_CLASS', 'COMPANY', 'Company', 2, 'Y', 'Y', 'ADMIN'),
  ('CUS', 'CUSTOMER_STATUS', 'ACTIVE', 'Active', 1, 'Y', 'Y', 'ADMIN'),
  ('CUS', 'CUSTOMER_STATUS', 'INACTIVE', 'Inactive', 2, 'Y', 'Y', 'ADMIN'),
  ('CUS', 'ADDRESS_TYPE', 'HOME', 'Home', 1, 'Y', 'Y', 'ADMIN'),
  ('CUS', 'ADDRESS_TYPE', 'WORK', 'Work', 2, 'Y', 'Y', 'ADMIN'),
  ('CUS', 'ADDRESS_STATUS', 'GOOD', 'Good', 1, 'Y', 'Y', 'ADMIN'),
  ('CUS', 'ADDRESS_STATUS', 'BAD', 'Bad', 2, 'Y', 'Y', 'ADMIN'),
  ('ORD', 'ORDER_STATUS', 'A', 'Active', 1, 'Y', 'Y', 'ADMIN'),
  ('ORD', 'ORDER_STATUS', 'C', 'Cancelled', 2, 'Y', 'Y', 'ADMIN'),
  ('ORD', 'ORDER_METHOD', 'MAIL', 'Mail', 1, 'Y', 'Y', 'ADMIN'),
  ('ORD', 'ORDER_METHOD', 'WEB', 'Web', 2, 'Y', 'Y', 'ADMIN'),
  ('ORD', 'PRODUCT_STATUS', 'A', 'Active', 1, 'Y', 'Y', 'ADMIN'),
  ('ORD', 'PRODUCT_STATUS', 'I', 'Inactive', 2, 'Y', 'Y', 'ADMIN'),
  ('INV', 'PRODUCT_TYPE', 'STOCK', 'Stock item', 1, 'Y', 'Y', 'ADMIN'),
  ('INV', 'LINE_STATUS', 'A', 'Active', 1, 'Y', 'Y', 'ADMIN'),
  ('INV', 'LINE_STATUS', 'C', 'Cancelled', 2, 'Y', 'Y', 'ADMIN'),
  ('INV', 'FULFILL_STATUS', 'A', 'Active', 1, 'Y', 'Y', 'ADMIN'),
  ('MISC', 'PRODUCT_TYPE', 'MISC', 'Miscellaneous', 1, 'Y', 'Y', 'ADMIN'),
  ('MISC', 'LINE_STATUS', 'A', 'Active', 1, 'Y', 'Y', 'ADMIN'),
  ('MISC', 'LINE_STATUS', 'C', 'Cancelled', 2, 'Y', 'Y', 'ADMIN'),
  ('MISC', 'FULFILL_STATUS', 'A', 'Active', 1, 'Y', 'Y', 'ADMIN');
-- A customer status is active when its code's option 2 says ACTIVE (Customer.IsCustomerActive).
UPDATE app_code SET option_2 = 'ACTIVE' WHERE subsystem = 'CUS' AND type = 'CUSTOMER_STATUS' AND code = 'ACTIVE';

INSERT INTO app_interface_parameter (org_id, org_unit_id, interface, parameter_name, parameter_value, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'UNIVERSAL_ADDRESS', 'HOST', 'localhost', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'UNIVERSAL_ADDRESS', 'PORT', '8771', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'ADVANCE_DUP_MATCH', 'HOST', 'localhost', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'ADVANCE_DUP_MATCH', 'PORT', '8771', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'BUSINESSOBJECTS', 'SERVER', 'localhost', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'BUSINESSOBJECTS', 'PORT', '8772', 'ADMIN');

-- Customers, membership, marketing, web, BI: the codes a new customer goes through (credit
-- terms, whose option 1 gives the days an invoice falls due after, salutations, communications,
-- record types, its ORG_UNIT segment member).
UPDATE app_organization SET default_credit_terms = 'NET30' WHERE org_id = 'CALNENIX';
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('CUS', 'CREDIT_TERMS', 'Credit terms', 'Y', 'Y', 'NET30', 'ADMIN'),
  ('CUS', 'CUS_SALUTATION', 'Salutation type', 'Y', 'Y', 'FORMAL', 'ADMIN'),
  ('CUS', 'COMM_TYPE', 'Communication type', 'Y', 'Y', 'EMAIL', 'ADMIN'),
  ('CUS', 'COMM_LOCATION', 'Communication location', 'Y', 'Y', 'HOME', 'ADMIN'),
  ('CUS', 'CUSTOMER_TYPE', 'Customer record type', 'Y', 'Y', 'I', 'ADMIN'),
  ('CUS', 'SEGMENT_RULE', 'Segment rule', 'Y', 'Y', 'ORG_UNIT', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, option_1, addoper) VALUES
  ('CUS', 'CREDIT_TERMS', 'NET30', 'Net 30 days', 1, 'Y', 'Y', '30', 'ADMIN'),
  ('CUS', 'CUS_SALUTATION', 'FORMAL', 'Formal', 1, 'Y', 'Y', NULL, 'ADMIN'),
  ('CUS', 'CUS_SALUTATION', 'INFORMAL', 'Informal', 2, 'Y', 'Y', NULL, 'ADMIN'),
  ('CUS', 'CUS_SALUTATION', 'FAMILY', 'Family', 3, 'Y', 'Y', NULL, 'ADMIN'),
  ('CUS', 'COMM_TYPE', 'EMAIL', 'E-mail', 1, 'Y', 'Y', 'WEB', 'ADMIN'),
  ('CUS', 'COMM_TYPE', 'PHONE', 'Phone', 2, 'Y', 'Y', 'PHONE', 'ADMIN'),
  ('CUS', 'COMM_LOCATION', 'HOME', 'Home', 1, 'Y', 'Y', NULL, 'ADMIN'),
  ('CUS', 'COMM_LOCATION', 'WORK', 'Work', 2, 'Y', 'Y', NULL, 'ADMIN'),
  ('CUS', 'CUSTOMER_TYPE', 'I', 'Individual', 1, 'Y', 'Y', NULL, 'ADMIN'),
  ('CUS', 'CUSTOMER_TYPE', 'C', 'Company', 2, 'Y', 'Y', NULL, 'ADMIN'),
  ('CUS', 'SEGMENT_RULE', 'ORG_UNIT', 'Organization unit', 1, 'Y', 'Y', NULL, 'ADMIN') ON CONFLICT DO NOTHING;
-- A customer's bank account statuses; an account ended today or before is CLOSED or DO_NOT_USE,
-- as the question its end date raises is answered.
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('EFT', 'BANK_ACCOUNT_STATUS', 'Bank account status', 'Y', 'Y', 'ACTIVE', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('EFT', 'BANK_ACCOUNT_STATUS', 'ACTIVE', 'Active', 1, 'Y', 'Y', 'ADMIN'),
  ('EFT', 'BANK_ACCOUNT_STATUS', 'CLOSED', 'Closed', 2, 'Y', 'Y', 'ADMIN'),
  ('EFT', 'BANK_ACCOUNT_STATUS', 'DO_NOT_USE', 'Do not use', 3, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
-- Customers' phones and relationships: the phone structure of the seeded country (area code in
-- parentheses, a seven-digit number, no extension), the employment relationship of individuals
-- and companies (an employer and its employee), and the text of the issue a relationship with
-- oneself raises (CUS 39).
INSERT INTO cus_phone_structure (country_code, field_name, prefix, suffix, min_length, max_length, format, available_flag, addoper) VALUES
  ('USA', 'PHONE_AREA_CODE', '(', ') ', 3, 3, '###', 'Y', 'ADMIN'),
  ('USA', 'PHONE_NUMBER', '', '', 7, 7, '###-####', 'Y', 'ADMIN'),
  ('USA', 'PHONE_EXTENSION', '', '', 0, 0, '', 'N', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO cus_relationship_type (relationship_type, descr, display_order, hierarchical_flag, employment_flag, for_record_type, active_flag, system_flag, addoper) VALUES
  ('EMPLOYMENT', 'Employment', 1, 'N', 'Y', 'IC', 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO cus_relationship_code (relationship_type, relationship_code, reciprocal_code, relationship_code_descr, reciprocal_code_descr, display_order, active_flag, addoper) VALUES
  ('EMPLOYMENT', 'EMPLOYER', 'EMPLOYEE', 'Employer', 'Employee', 1, 'Y', 'ADMIN'),
  ('EMPLOYMENT', 'EMPLOYEE', 'EMPLOYER', 'Employee', 'Employer', 2, 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_message_text (subsystem, message_id, language, message_text, addoper) VALUES
  ('CUS', 39, 'EN-US', 'A customer cannot have a relationship with itself.', 'ADMIN') ON CONFLICT DO NOTHING;
-- Web users' passwords are at least 8 characters without spaces.
INSERT INTO app_parameter (subsystem, parameter_name, parameter_value, description, addoper) VALUES
  ('WEB', 'PASSWORD_VALIDATION_MASK', '^\S{8,}$', 'Pattern a password must match', 'ADMIN') ON CONFLICT DO NOTHING;
-- The codes of a membership dues schedule.
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('MBR', 'BASIS_CATEGORY', 'Dues basis category', 'Y', 'Y', 'INCOME', 'ADMIN'),
  ('MBR', 'BASIS_TYPE', 'Dues basis type', 'Y', 'Y', 'VALUE', 'ADMIN'),
  ('MBR', 'SCHEDULE_APPROACH', 'Dues schedule approach', 'Y', 'Y', 'SCHEDULE', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('MBR', 'BASIS_CATEGORY', 'INCOME', 'Income', 1, 'Y', 'Y', 'ADMIN'),
  ('MBR', 'BASIS_TYPE', 'VALUE', 'Value', 1, 'Y', 'Y', 'ADMIN'),
  ('MBR', 'SCHEDULE_APPROACH', 'SCHEDULE', 'Schedule', 1, 'Y', 'Y', 'ADMIN'),
  ('MBR', 'SCHEDULE_APPROACH', 'COMMISSION', 'Commission', 2, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
-- The codes of a marketing list.
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('MKT', 'CREATION_METHOD', 'List creation method', 'Y', 'Y', 'LIST_SERV', 'ADMIN'),
  ('MKT', 'LIST_SOURCE', 'List source', 'Y', 'Y', 'MILEREL', 'ADMIN'),
  ('MKT', 'USAGE_LIMIT', 'List usage limit', 'Y', 'Y', 'UNLIMITED', 'ADMIN'),
  ('MKT', 'REGENERATION_FREQUENCY', 'List regeneration frequency', 'Y', 'Y', 'NONE', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('MKT', 'CREATION_METHOD', 'LIST_SERV', 'List server', 1, 'Y', 'Y', 'ADMIN'),
  ('MKT', 'LIST_SOURCE', 'MILEREL', 'This system', 1, 'Y', 'Y', 'ADMIN'),
  ('MKT', 'USAGE_LIMIT', 'LIMITED', 'Limited', 1, 'Y', 'Y', 'ADMIN'),
  ('MKT', 'USAGE_LIMIT', 'UNLIMITED', 'Unlimited', 2, 'Y', 'Y', 'ADMIN'),
  ('MKT', 'REGENERATION_FREQUENCY', 'NONE', 'None', 1, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
-- A member group the membership goal names.
INSERT INTO mbr_group (org_id, org_unit_id, member_group, descr, active_flag, primary_flag, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'REGULAR', 'Regular members', 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
-- The membership subsystem, a membership product's type, rate, line and start / end mask codes
-- (a membership starts on the order date and ends with the month before it a year on), the pay
-- frequency of its order line, its default rate in the list-price rate structure, and the masks
-- and level of the REGULAR group.
INSERT INTO app_subsystem (subsystem, subsystem_name, active_flag, financial_flag, product_flag, addoper) VALUES
  ('MBR', 'Membership', 'Y', 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('MBR', 'PRODUCT_TYPE', 'Product type', 'Y', 'Y', 'I', 'ADMIN'),
  ('MBR', 'RATE_STRUCTURE', 'Rate structure', 'Y', 'Y', 'LIST', 'ADMIN'),
  ('MBR', 'RATE', 'Rate code', 'Y', 'Y', 'STD', 'ADMIN'),
  ('MBR', 'LINE_STATUS', 'Line status', 'Y', 'Y', 'A', 'ADMIN'),
  ('MBR', 'FULFILL_STATUS', 'Fulfillment status', 'Y', 'Y', 'A', 'ADMIN'),
  ('MBR', 'DEF_START_MASK', 'Start mask', 'Y', 'Y', 'TODAY', 'ADMIN'),
  ('MBR', 'DEF_END_MASK', 'End mask', 'Y', 'Y', '1YRMINUS', 'ADMIN'),
  ('ORD', 'PAY_FREQUENCY', 'Pay frequency', 'Y', 'Y', 'IMMEDIATE', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('MBR', 'PRODUCT_TYPE', 'I', 'Individual', 1, 'Y', 'Y', 'ADMIN'),
  ('MBR', 'RATE_STRUCTURE', 'LIST', 'List price', 1, 'Y', 'Y', 'ADMIN'),
  ('MBR', 'RATE', 'STD', 'Standard', 1, 'Y', 'Y', 'ADMIN'),
  ('MBR', 'LINE_STATUS', 'A', 'Active', 1, 'Y', 'Y', 'ADMIN'),
  ('MBR', 'LINE_STATUS', 'C', 'Cancelled', 2, 'Y', 'Y', 'ADMIN'),
  ('MBR', 'FULFILL_STATUS', 'A', 'Active', 1, 'Y', 'Y', 'ADMIN'),
  ('MBR', 'DEF_START_MASK', 'TODAY', 'Order date', 1, 'Y', 'Y', 'ADMIN'),
  ('MBR', 'DEF_END_MASK', '1YRMINUS', 'End of the month before, a year on', 1, 'Y', 'Y', 'ADMIN'),
  ('ORD', 'PAY_FREQUENCY', 'IMMEDIATE', 'Immediate', 1, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO rate_structure_default_rate (org_id, org_unit_id, rate_structure, subsystem, default_rate_code, def_rate_structure_rate_flag, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'LIST', 'MBR', 'STD', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
UPDATE mbr_group SET default_start_mask = 'TODAY', default_end_mask = '1YRMINUS' WHERE member_group = 'REGULAR';
INSERT INTO mbr_group_detail (org_id, org_unit_id, member_group, level1, descr, active_flag, primary_flag, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'REGULAR', 'REGULAR', 'Regular', 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
-- A year's regular membership at 100.00 (rate LIST/STD), set up and valid, for members' orders.
INSERT INTO product (product_id, org_id, org_unit_id, parent_product, product_code, short_name, long_name, subsystem, product_type_code, product_status_code, master_product_flag, available_to_orders_flag, available_date, renewable_flag, create_transaction_flag, valid_flag, addoper) VALUES
  (90010, 'CALNENIX', 'CALNENIX', 'REGULAR', 'MEMBER', 'Membership', 'Regular membership', 'MBR', 'I', 'A', 'Y', 'Y', DATE '2000-01-01', 'Y', 'Y', 'Y', 'ADMIN');
INSERT INTO mbr_product (product_id, org_id, org_unit_id, member_group, level1, level2, level3, descr, default_start_mask, default_end_mask, include_in_count_flag, addoper) VALUES
  (90010, 'CALNENIX', 'CALNENIX', 'REGULAR', 'REGULAR', 'ALL', 'ALL', 'Regular membership', 'TODAY', '1YRMINUS', 'Y', 'ADMIN');
INSERT INTO product_rate_code (product_id, rate_structure, rate_code, descr, sort_order, no_of_units, active_flag, ecommerce_flag, default_rate_flag, prorate_amount_flag, renew_as_rate_structure, renew_as_rate_code, addoper) VALUES
  (90010, 'LIST', 'STD', 'Standard', 1, 12, 'Y', 'N', 'Y', 'N', 'LIST', 'STD', 'ADMIN');
INSERT INTO product_pricing (product_id, rate_structure, rate_code, currency_code, price_begin_date, price, addoper) VALUES
  (90010, 'LIST', 'STD', 'USD', DATE '2000-01-01', 100, 'ADMIN');
INSERT INTO product_account (product_id, effective_begin_date, pay_priority, taxable_flag, ar_account, ppl_account, addoper) VALUES
  (90010, DATE '2000-01-01', 1, 'N', '1200', '4000', 'ADMIN');
INSERT INTO product_revenue_distribution_master (product_id, effective_begin_date, linked_product_id, distribution_method_code, addoper) VALUES
  (90010, DATE '2000-01-01', 90010, 'PERCENT', 'ADMIN');
INSERT INTO product_revenue_distribution (product_id, effective_begin_date, revenue_account, linked_product_id, distribution_pct, priority, addoper) VALUES
  (90010, DATE '2000-01-01', '4000', 90010, 100, 1, 'ADMIN');
-- Abstracts, awards, certification, transcripts, committees, volunteers: the subsystems,
-- types and codes their jobs look up; a committee and a member of it with a primary address.
INSERT INTO app_subsystem (subsystem, subsystem_name, active_flag, financial_flag, product_flag, addoper) VALUES
  ('ABS', 'Abstracts', 'Y', 'N', 'N', 'ADMIN'),
  ('AWD', 'Awards', 'Y', 'N', 'N', 'ADMIN'),
  ('CRT', 'Certification', 'Y', 'N', 'N', 'ADMIN'),
  ('TRN', 'Transcripts', 'Y', 'N', 'N', 'ADMIN'),
  ('COM', 'Committees', 'Y', 'N', 'N', 'ADMIN'),
  ('VOL', 'Volunteers', 'Y', 'N', 'N', 'ADMIN');
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, addoper) VALUES
  ('ABS', 'CALL_TYPE', 'Call type', 'Y', 'Y', 'ADMIN'),
  ('AWD', 'AWARD_PROGRAM_TYPE', 'Award program type', 'Y', 'Y', 'ADMIN'),
  ('CRT', 'CERTIFICATION_TYPE', 'Certification type', 'Y', 'Y', 'ADMIN'),
  ('COM', 'POSITION', 'Committee position', 'Y', 'Y', 'ADMIN'),
  ('COM', 'PARTICIPATION_STATUS', 'Participation status', 'Y', 'Y', 'ADMIN'),
  ('COM', 'VOTING_STATUS', 'Voting status', 'Y', 'Y', 'ADMIN'),
  ('VOL', 'EVENT_STATUS', 'Event status', 'Y', 'Y', 'ADMIN'),
  ('VOL', 'EVENT_CATEGORY', 'Event category', 'Y', 'Y', 'ADMIN');
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('ABS', 'CALL_TYPE', 'PAPER', 'Paper', 1, 'Y', 'Y', 'ADMIN'),
  ('AWD', 'AWARD_PROGRAM_TYPE', 'SERVICE', 'Service', 1, 'Y', 'Y', 'ADMIN'),
  ('CRT', 'CERTIFICATION_TYPE', 'CERTIFICATION', 'Certification', 1, 'Y', 'Y', 'ADMIN'),
  ('COM', 'POSITION', 'CHAIR', 'Chair', 1, 'Y', 'Y', 'ADMIN'),
  ('COM', 'PARTICIPATION_STATUS', 'ACTIVE', 'Active', 1, 'Y', 'Y', 'ADMIN'),
  ('COM', 'VOTING_STATUS', 'VOTING', 'Voting', 1, 'Y', 'Y', 'ADMIN'),
  ('VOL', 'EVENT_STATUS', 'OPEN', 'Open', 1, 'Y', 'Y', 'ADMIN'),
  ('VOL', 'EVENT_CATEGORY', 'COMMUNITY', 'Community', 1, 'Y', 'Y', 'ADMIN');
-- Transcripts, volunteers and abstracts: a CE credit's type and how it is earned; a volunteer
-- job's category (its hourly rate in option 1), recurrence and schedule type; a submission's type,
-- its contributor designation, topic and first external status.
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('TRN', 'CE_CREDIT_TYPE', 'CE credit type', 'Y', 'Y', 'CE', 'ADMIN'),
  ('TRN', 'CREDIT_METHOD', 'Credit method', 'Y', 'Y', 'HOURS', 'ADMIN'),
  ('VOL', 'JOB_CATEGORY', 'Job category', 'Y', 'Y', 'GENERAL', 'ADMIN'),
  ('VOL', 'JOB_RECURRENCE', 'Job recurrence', 'Y', 'Y', 'ONCE', 'ADMIN'),
  ('VOL', 'SCHEDULE_TYPE', 'Schedule type', 'Y', 'Y', 'FIXED', 'ADMIN'),
  ('ABS', 'SUBMISSION_TYPE', 'Submission type', 'Y', 'Y', 'ABSTRACT', 'ADMIN'),
  ('ABS', 'CONTRIBUTOR_DESIGNATION', 'Contributor designation', 'Y', 'Y', 'AUTHOR', 'ADMIN'),
  ('ABS', 'SUBMISSION_TOPIC', 'Submission topic', 'Y', 'Y', 'GENERAL', 'ADMIN'),
  ('ABS', 'EXTERNAL_STATUS', 'External status', 'Y', 'Y', 'SUBMITTED', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, option_1, addoper) VALUES
  ('TRN', 'CE_CREDIT_TYPE', 'CE', 'Continuing education', 1, 'Y', 'Y', NULL, 'ADMIN'),
  ('TRN', 'CREDIT_METHOD', 'HOURS', 'Hours attended', 1, 'Y', 'Y', NULL, 'ADMIN'),
  ('VOL', 'JOB_CATEGORY', 'GENERAL', 'General help', 1, 'Y', 'Y', '15', 'ADMIN'),
  ('VOL', 'JOB_RECURRENCE', 'ONCE', 'Once', 1, 'Y', 'Y', NULL, 'ADMIN'),
  ('VOL', 'SCHEDULE_TYPE', 'FIXED', 'Fixed hours', 1, 'Y', 'Y', NULL, 'ADMIN'),
  ('ABS', 'SUBMISSION_TYPE', 'ABSTRACT', 'Abstract', 1, 'Y', 'Y', NULL, 'ADMIN'),
  ('ABS', 'CONTRIBUTOR_DESIGNATION', 'AUTHOR', 'Author', 1, 'Y', 'Y', NULL, 'ADMIN'),
  ('ABS', 'SUBMISSION_TOPIC', 'GENERAL', 'General', 1, 'Y', 'Y', NULL, 'ADMIN'),
  ('ABS', 'EXTERNAL_STATUS', 'SUBMITTED', 'Submitted', 1, 'Y', 'Y', NULL, 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO customer (master_customer_id, sub_customer_id, org_id, org_unit_id, record_type, last_name, label_name, customer_status_code, customer_class_code, addoper) VALUES
  ('000000000901', 0, 'CALNENIX', 'CALNENIX', 'T', 'Program Committee', 'Program Committee', 'ACTIVE', 'INDIV', 'ADMIN'),
  ('000000000902', 0, 'CALNENIX', 'CALNENIX', 'I', 'Hopper', 'Grace Hopper', 'ACTIVE', 'INDIV', 'ADMIN');
INSERT INTO cus_address (cus_address_id, master_customer_id, sub_customer_id, address_1, city, state, postal_code, country_code, addoper) VALUES
  (900001, '000000000902', 0, '1 Main St', 'Boston', 'MA', '02110', 'USA', 'ADMIN');
INSERT INTO cus_address_detail (master_customer_id, sub_customer_id, cus_address_id, priority_seq, address_type_code, address_status_code, label_name, addoper) VALUES
  ('000000000902', 0, 900001, 0, 'HOME', 'GOOD', 'Grace Hopper', 'ADMIN');
-- Accounting and general ledger: the organization's GL close date, which a batch's date
-- must follow, and its fixed GL account length; account classes and functions; batch types and
-- statuses; a cash receipt type that new batches list by default, debited to the cash account of
-- the GL company 01; a customer who pays. Codes other areas may hold too are added once.
UPDATE app_organization SET gl_close_date = DATE '2000-12-31', gl_fixed_account_length = 'Y', gl_account_length = 8 WHERE org_id = 'CALNENIX';
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('FAR', 'BATCH_TYPE', 'Batch type', 'Y', 'Y', 'DEFERRED_POSTING', 'ADMIN'),
  ('FAR', 'BATCH_STATUS', 'Batch status', 'Y', 'Y', 'AVAILABLE', 'ADMIN'),
  ('FAR', 'RECEIPT_STATUS', 'Receipt status', 'Y', 'Y', 'A', 'ADMIN'),
  ('FGL', 'ACCOUNT_CLASS', 'Account class', 'Y', 'Y', 'A', 'ADMIN'),
  ('APP', 'ACCOUNT_FUNCTION', 'Account function', 'Y', 'Y', 'CASH', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('FAR', 'BATCH_TYPE', 'DEFERRED_POSTING', 'Deferred posting', 1, 'Y', 'Y', 'ADMIN'),
  ('FAR', 'BATCH_TYPE', 'DIRECT_POSTING', 'Direct posting', 2, 'Y', 'Y', 'ADMIN'),
  ('FAR', 'BATCH_TYPE', 'ADJUSTMENT', 'Adjustment', 3, 'Y', 'Y', 'ADMIN'),
  ('FAR', 'BATCH_STATUS', 'AVAILABLE', 'Available', 1, 'Y', 'Y', 'ADMIN'),
  ('FAR', 'BATCH_STATUS', 'EDITING', 'Editing', 2, 'Y', 'Y', 'ADMIN'),
  ('FAR', 'BATCH_STATUS', 'MARKED_FOR_POSTING', 'Marked for posting', 3, 'Y', 'Y', 'ADMIN'),
  ('FAR', 'BATCH_STATUS', 'POSTED', 'Posted', 4, 'Y', 'Y', 'ADMIN'),
  ('FAR', 'BATCH_STATUS', 'CLOSED', 'Closed', 5, 'Y', 'Y', 'ADMIN'),
  ('FAR', 'RECEIPT_STATUS', 'A', 'Approved', 1, 'Y', 'Y', 'ADMIN'),
  ('FAR', 'RECEIPT_STATUS', 'P', 'Pending', 2, 'Y', 'Y', 'ADMIN'),
  ('FGL', 'ACCOUNT_CLASS', 'A', 'Asset', 1, 'Y', 'Y', 'ADMIN'),
  ('FGL', 'ACCOUNT_CLASS', 'R', 'Revenue', 2, 'Y', 'Y', 'ADMIN'),
  ('APP', 'ACCOUNT_FUNCTION', 'CASH', 'Cash', 1, 'Y', 'Y', 'ADMIN'),
  ('APP', 'ACCOUNT_FUNCTION', 'REV', 'Revenue', 2, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO far_receipt_type (org_id, org_unit_id, receipt_type_code, descr, display_order, credit_card_receipt_flag, default_for_new_batch_flag, active_flag, availability_code, echeck_receipt_flag, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'CASH', 'Cash', 1, 'N', 'Y', 'Y', 'BOTH', 'N', 'ADMIN');
INSERT INTO fgl_company (org_id, company_number, company_name, org_unit_id, addoper) VALUES
  ('CALNENIX', '01', 'CALNENIX Association', 'CALNENIX', 'ADMIN');
INSERT INTO fgl_account_master (org_id, account, description, active_flag, account_class_code, account_function_code, company_number, addoper) VALUES
  ('CALNENIX', '10100000', 'Cash', 'Y', 'A', 'CASH', '01', 'ADMIN');
INSERT INTO fgl_cash_account (org_id, org_unit_id, receipt_type_code, debit_account, company_number, currency_code, default_flag, default_for_web_flag, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'CASH', '10100000', '01', 'USD', 'Y', 'N', 'ADMIN');
INSERT INTO customer (master_customer_id, sub_customer_id, org_id, org_unit_id, record_type, first_name, last_name, label_name, search_name, customer_class_code, customer_status_code, can_place_order_flag, addoper) VALUES
  ('AR0000000001', 0, 'CALNENIX', 'CALNENIX', 'I', 'Ada', 'Payer', 'Ada Payer', 'PAYER ADA', 'INDIV', 'ACTIVE', 'Y', 'ADMIN');

-- Fundraising: campaign and appeal classes, and a campaign that ended, as a parent no new
-- campaign may take.
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('FND', 'CAMPAIGN_CLASS', 'Campaign class', 'Y', 'Y', 'ANNUAL', 'ADMIN'),
  ('FND', 'APPEAL_CLASS', 'Appeal class', 'Y', 'Y', 'MAIL', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('FND', 'CAMPAIGN_CLASS', 'ANNUAL', 'Annual fund', 1, 'Y', 'Y', 'ADMIN'),
  ('FND', 'APPEAL_CLASS', 'MAIL', 'Direct mail', 1, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
-- The fundraising subsystem and a fund's classification.
INSERT INTO app_subsystem (subsystem, subsystem_name, active_flag, financial_flag, product_flag, addoper) VALUES
  ('FND', 'Fundraising', 'Y', 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('FND', 'FUND_CLASS', 'Fund class', 'Y', 'Y', 'GENERAL', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('FND', 'FUND_CLASS', 'GENERAL', 'Unrestricted', 1, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
-- A fund product's type (a pledge, the one a new product takes), rate, line and fulfillment codes,
-- its default rate in the list-price rate structure, and the pay frequency a pledge's rate and
-- order line take (paid at once).
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('FND', 'PRODUCT_TYPE', 'Product type', 'Y', 'Y', 'PLEDGE', 'ADMIN'),
  ('FND', 'RATE_STRUCTURE', 'Rate structure', 'Y', 'Y', 'LIST', 'ADMIN'),
  ('FND', 'RATE', 'Rate code', 'Y', 'Y', 'STD', 'ADMIN'),
  ('FND', 'LINE_STATUS', 'Line status', 'Y', 'Y', 'A', 'ADMIN'),
  ('FND', 'FULFILL_STATUS', 'Fulfillment status', 'Y', 'Y', 'A', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('FND', 'PRODUCT_TYPE', 'PLEDGE', 'Pledge', 1, 'Y', 'Y', 'ADMIN'),
  ('FND', 'RATE_STRUCTURE', 'LIST', 'List price', 1, 'Y', 'Y', 'ADMIN'),
  ('FND', 'RATE', 'STD', 'Standard', 1, 'Y', 'Y', 'ADMIN'),
  ('FND', 'LINE_STATUS', 'A', 'Active', 1, 'Y', 'Y', 'ADMIN'),
  ('FND', 'FULFILL_STATUS', 'A', 'Active', 1, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO rate_structure_default_rate (org_id, org_unit_id, rate_structure, subsystem, default_rate_code, def_rate_structure_rate_flag, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'LIST', 'FND', 'STD', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
-- The processing states of a donation taken in for later processing (an async order's lines).
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('FND', 'PROCESSING_STATUS', 'Processing status', 'Y', 'Y', 'PENDING', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('FND', 'PROCESSING_STATUS', 'PENDING', 'Pending', 1, 'Y', 'Y', 'ADMIN'),
  ('FND', 'PROCESSING_STATUS', 'GIFT_CREATED', 'Gift created', 2, 'Y', 'Y', 'ADMIN'),
  ('FND', 'PROCESSING_STATUS', 'PLEDGE_CREATED', 'Pledge created', 3, 'Y', 'Y', 'ADMIN'),
  ('FND', 'PROCESSING_STATUS', 'UNAPPLIED_RECEIPT', 'Unapplied receipt', 4, 'Y', 'Y', 'ADMIN'),
  ('FND', 'PROCESSING_STATUS', 'FAILED', 'Failed', 5, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_parameter (subsystem, parameter_name, parameter_value, description, addoper) VALUES
  ('FND', 'DEFAULT_PLEDGE_PYMT_FREQUENCY', 'IMMEDIATE', 'Pay frequency of a new pledge', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO fnd_campaign (org_id, org_unit_id, campaign, description, begin_date, end_date, goal_amount, campaign_class_code, date_restricted_flag, in_tribute_to_sub_cust, tribute_primary_cont_sub_cust, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'ANNUAL2000', 'Annual fund 2000', DATE '2000-01-01', DATE '2000-12-31', 10000, 'ANNUAL', 'N', 0, 0, 'ADMIN');

-- Lockbox: the record and map types of a bank's lockbox file layout, and the holding table
-- columns (screen LCK001A) a layout's fields are mapped onto.
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('LCK', 'RECORD_TYPE', 'Record type', 'Y', 'Y', 'D', 'ADMIN'),
  ('LCK', 'MAP_TYPE_CODE', 'Map type', 'Y', 'Y', 'COLUMN', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('LCK', 'RECORD_TYPE', 'D', 'Detail', 1, 'Y', 'Y', 'ADMIN'),
  ('LCK', 'MAP_TYPE_CODE', 'COLUMN', 'Column', 1, 'Y', 'Y', 'ADMIN'),
  ('LCK', 'MAP_TYPE_CODE', 'CONSTANT', 'Constant', 2, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
-- The statuses of a lockbox holding line: not yet valid (a new line), validated, posted.
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('LCK', 'LOCKBOX_STATUS', 'Lockbox status', 'Y', 'Y', 'E', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('LCK', 'LOCKBOX_STATUS', 'E', 'Error', 1, 'Y', 'Y', 'ADMIN'),
  ('LCK', 'LOCKBOX_STATUS', 'V', 'Validated', 2, 'Y', 'Y', 'ADMIN'),
  ('LCK', 'LOCKBOX_STATUS', 'P', 'Posted', 3, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_meta_view (application, view_name, descr, addoper) VALUES
  ('LCK001A', 'LCK_HOLDING_DETAIL', 'Lockbox holding detail', 'ADMIN');
INSERT INTO app_meta_view_column (application, view_name, column_key, column_name, display_order, addoper) VALUES
  ('LCK001A', 'LCK_HOLDING_DETAIL', 'Bank sequence', 'BANK_SEQ', 1, 'ADMIN'),
  ('LCK001A', 'LCK_HOLDING_DETAIL', 'Customer', 'MASTER_CUSTOMER_ID', 2, 'ADMIN'),
  ('LCK001A', 'LCK_HOLDING_DETAIL', 'Sub customer', 'SUB_CUSTOMER_ID', 3, 'ADMIN'),
  ('LCK001A', 'LCK_HOLDING_DETAIL', 'Amount', 'ACTUAL_AMOUNT', 4, 'ADMIN');
-- A bank file in batch LCK0001 whose one validated holding line of 100.00 names no receipt type.
INSERT INTO far_batch (org_id, org_unit_id, batch, batch_date, batch_type_code, batch_status_code, editing_operator, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'LCK0001', DATE '2030-01-02', 'DEFERRED_POSTING', 'AVAILABLE', 'ADMIN', 'ADMIN');
INSERT INTO far_batch_detail (org_id, org_unit_id, batch, debit_account, xrate, receipt_type_code, currency_code, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'LCK0001', '10100000', 1, 'CASH', 'USD', 'ADMIN');
INSERT INTO lck_holding_master (org_id, org_unit_id, batch, file_id, file_name, posted_flag, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'LCK0001', 1, 'bank.txt', 'N', 'ADMIN');
INSERT INTO lck_holding_detail (org_id, org_unit_id, batch, file_id, bank_seq, master_customer_id, sub_customer_id, base_amount, actual_amount, xrate, status_code, currency_code, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'LCK0001', 1, 1, 'ORDERCUST001', 0, 100, 100, 1, 'V', 'USD', 'ADMIN');

-- Orders (tests/Areas/OrderTests): a customer who orders (and an inactive one), a handbook sold at
-- 25.00 and a workbook at 10.00 on rate LIST/STD, not on the web.
INSERT INTO customer (master_customer_id, sub_customer_id, org_id, org_unit_id, record_type, first_name, last_name, label_name, search_name, can_place_order_flag, customer_class_code, customer_status_code, addoper) VALUES
  ('ORDERCUST001', 0, 'CALNENIX', 'CALNENIX', 'I', 'Olive', 'Orders', 'Olive Orders', 'ORDERS OLIVE', 'Y', 'INDIV', 'ACTIVE', 'ADMIN'),
  ('ORDERCUST002', 0, 'CALNENIX', 'CALNENIX', 'I', 'Ivan', 'Inactive', 'Ivan Inactive', 'INACTIVE IVAN', 'Y', 'INDIV', 'INACTIVE', 'ADMIN');
INSERT INTO product (product_id, org_id, org_unit_id, parent_product, product_code, short_name, long_name, subsystem, product_type_code, product_status_code, master_product_flag, available_to_orders_flag, available_date, valid_flag, addoper) VALUES
  (90001, 'CALNENIX', 'CALNENIX', 'BOOK', 'BOOK', 'Handbook', 'Members'' handbook', 'INV', 'STOCK', 'A', 'Y', 'Y', DATE '2000-01-01', 'Y', 'ADMIN'),
  (90002, 'CALNENIX', 'CALNENIX', 'WORKBOOK', 'WORKBOOK', 'Workbook', 'Workbook to the handbook', 'INV', 'STOCK', 'A', 'Y', 'Y', DATE '2000-01-01', 'Y', 'ADMIN');
INSERT INTO product_rate_code (product_id, rate_structure, rate_code, descr, sort_order, active_flag, ecommerce_flag, default_rate_flag, addoper) VALUES
  (90001, 'LIST', 'STD', 'Standard', 1, 'Y', 'N', 'Y', 'ADMIN'),
  (90002, 'LIST', 'STD', 'Standard', 1, 'Y', 'N', 'Y', 'ADMIN');
INSERT INTO product_pricing (product_id, rate_structure, rate_code, currency_code, price_begin_date, price, addoper) VALUES
  (90001, 'LIST', 'STD', 'USD', DATE '2000-01-01', 25, 'ADMIN'),
  (90002, 'LIST', 'STD', 'USD', DATE '2000-01-01', 10, 'ADMIN');
INSERT INTO cus_address (cus_address_id, master_customer_id, sub_customer_id, address_1, city, state, postal_code, country_code, address_status_code, addoper) VALUES
  (90001, 'ORDERCUST001', 0, '1 Main St', 'Boston', 'MA', '02110', 'USA', 'GOOD', 'ADMIN');
INSERT INTO cus_address_detail (master_customer_id, sub_customer_id, cus_address_id, address_type_code, priority_seq, ship_to_flag, bill_to_flag, address_status_code, addoper) VALUES
  ('ORDERCUST001', 0, 90001, 'HOME', 0, 'Y', 'Y', 'GOOD', 'ADMIN');
-- Order codes: the address types an order ships to, line types, the auto-pay method, the rate
-- structure and rate of the products, and the fulfil statuses of an unshipped and a pre-shipped line.
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('ORD', 'ADDRESS_TYPE', 'Address type', 'Y', 'Y', 'HOME', 'ADMIN'),
  ('ORD', 'AUTO_PAY_METHOD', 'Auto-pay method', 'Y', 'Y', 'NONE', 'ADMIN'),
  ('ORD', 'RATE_STRUCTURE', 'Rate structure', 'Y', 'Y', 'LIST', 'ADMIN'),
  ('INV', 'LINE_TYPE', 'Line type', 'Y', 'Y', 'IP', 'ADMIN'),
  ('INV', 'RATE_STRUCTURE', 'Rate structure', 'Y', 'Y', 'LIST', 'ADMIN'),
  ('INV', 'RATE', 'Rate', 'Y', 'Y', 'STD', 'ADMIN');
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('ORD', 'ADDRESS_TYPE', 'HOME', 'Home', 1, 'Y', 'Y', 'ADMIN'),
  ('ORD', 'ADDRESS_TYPE', 'WORK', 'Work', 2, 'Y', 'Y', 'ADMIN'),
  ('ORD', 'AUTO_PAY_METHOD', 'NONE', 'None', 1, 'Y', 'Y', 'ADMIN'),
  ('INV', 'LINE_TYPE', 'IP', 'Individual product', 1, 'Y', 'Y', 'ADMIN'),
  ('INV', 'LINE_TYPE', 'PK', 'Package', 2, 'Y', 'Y', 'ADMIN'),
  ('ORD', 'RATE_STRUCTURE', 'LIST', 'List price', 1, 'Y', 'Y', 'ADMIN'),
  ('INV', 'RATE_STRUCTURE', 'LIST', 'List price', 1, 'Y', 'Y', 'ADMIN'),
  ('INV', 'RATE', 'STD', 'Standard', 1, 'Y', 'Y', 'ADMIN'),
  ('INV', 'FULFILL_STATUS', 'N', 'Not shipped', 2, 'Y', 'Y', 'ADMIN'),
  ('INV', 'FULFILL_STATUS', 'P', 'Pre-shipped', 3, 'Y', 'Y', 'ADMIN');
INSERT INTO inv_product (product_id, inventoried_flag, allow_backorders_flag, addoper) VALUES
  (90001, 'N', 'N', 'ADMIN'),
  (90002, 'N', 'N', 'ADMIN');
INSERT INTO product_account (product_id, effective_begin_date, pay_priority, taxable_flag, ar_account, ppl_account, addoper) VALUES
  (90001, DATE '2000-01-01', 1, 'N', '1200', '4000', 'ADMIN'),
  (90002, DATE '2000-01-01', 1, 'N', '1200', '4000', 'ADMIN');
INSERT INTO product_revenue_distribution_master (product_id, effective_begin_date, linked_product_id, distribution_method_code, addoper) VALUES
  (90001, DATE '2000-01-01', 90001, 'PERCENT', 'ADMIN'),
  (90002, DATE '2000-01-01', 90002, 'PERCENT', 'ADMIN');
INSERT INTO product_revenue_distribution (product_id, effective_begin_date, revenue_account, linked_product_id, distribution_pct, priority, addoper) VALUES
  (90001, DATE '2000-01-01', '4000', 90001, 100, 1, 'ADMIN'),
  (90002, DATE '2000-01-01', '4000', 90002, 100, 1, 'ADMIN');
-- The workbook is sold only with the handbook.
INSERT INTO product_relation (product_id, related_product_id, relation_type_code, start_date, addoper) VALUES
  (90002, 90001, 'REQD', DATE '2000-01-01', 'ADMIN');
-- Taxes: a taxable guide (90004, 25.00) whose account forces VAT in the USA; no sales tax row is
-- kept for its sales tax category GOODS, and its VAT category STD is charged at 20%.
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, addoper) VALUES
  ('ORD', 'TAX_CATEGORY', 'Tax category', 'Y', 'Y', 'ADMIN'),
  ('ORD', 'VAT_CATEGORY', 'VAT category', 'Y', 'Y', 'ADMIN');
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('ORD', 'TAX_CATEGORY', 'GOODS', 'Goods', 1, 'Y', 'Y', 'ADMIN'),
  ('ORD', 'VAT_CATEGORY', 'STD', 'Standard', 1, 'Y', 'Y', 'ADMIN');
INSERT INTO product (product_id, org_id, org_unit_id, parent_product, product_code, short_name, long_name, subsystem, product_type_code, product_status_code, master_product_flag, available_to_orders_flag, available_date, valid_flag, addoper) VALUES
  (90004, 'CALNENIX', 'CALNENIX', 'GUIDE', 'GUIDE', 'Guide', 'Taxed guide', 'INV', 'STOCK', 'A', 'Y', 'Y', DATE '2000-01-01', 'Y', 'ADMIN');
INSERT INTO product_rate_code (product_id, rate_structure, rate_code, descr, sort_order, active_flag, ecommerce_flag, default_rate_flag, addoper) VALUES
  (90004, 'LIST', 'STD', 'Standard', 1, 'Y', 'N', 'Y', 'ADMIN');
INSERT INTO product_pricing (product_id, rate_structure, rate_code, currency_code, price_begin_date, price, addoper) VALUES
  (90004, 'LIST', 'STD', 'USD', DATE '2000-01-01', 25, 'ADMIN');
INSERT INTO inv_product (product_id, inventoried_flag, allow_backorders_flag, addoper) VALUES
  (90004, 'N', 'N', 'ADMIN');
INSERT INTO product_account (product_id, effective_begin_date, pay_priority, taxable_flag, ar_account, ppl_account, force_vat_flag, vat_country, tax_category_code, vat_category_code, addoper) VALUES
  (90004, DATE '2000-01-01', 1, 'Y', '1200', '4000', 'Y', 'USA', 'GOODS', 'STD', 'ADMIN');
INSERT INTO product_revenue_distribution_master (product_id, effective_begin_date, linked_product_id, distribution_method_code, addoper) VALUES
  (90004, DATE '2000-01-01', 90004, 'PERCENT', 'ADMIN');
INSERT INTO product_revenue_distribution (product_id, effective_begin_date, revenue_account, linked_product_id, distribution_pct, priority, addoper) VALUES
  (90004, DATE '2000-01-01', '4000', 90004, 100, 1, 'ADMIN');
INSERT INTO ord_vat_tax (ord_vat_tax_id, org_id, org_unit_id, effective_begin_date, vat_pct, liability_account, vat_category_code, country_code, addoper) VALUES
  (90001, 'CALNENIX', 'CALNENIX', DATE '2000-01-01', 20, '2300', 'STD', 'USA', 'ADMIN');
-- A taxable customer who orders, shipped to her home in Boston.
INSERT INTO customer (master_customer_id, sub_customer_id, org_id, org_unit_id, record_type, first_name, last_name, label_name, search_name, can_place_order_flag, taxable_flag, customer_class_code, customer_status_code, addoper) VALUES
  ('TAXCUST001', 0, 'CALNENIX', 'CALNENIX', 'I', 'Tina', 'Taxed', 'Tina Taxed', 'TAXED TINA', 'Y', 'Y', 'INDIV', 'ACTIVE', 'ADMIN');
INSERT INTO cus_address (cus_address_id, master_customer_id, sub_customer_id, address_1, city, state, postal_code, country_code, address_status_code, addoper) VALUES
  (90003, 'TAXCUST001', 0, '3 Main St', 'Boston', 'MA', '02110', 'USA', 'GOOD', 'ADMIN');
INSERT INTO cus_address_detail (master_customer_id, sub_customer_id, cus_address_id, address_type_code, priority_seq, ship_to_flag, bill_to_flag, address_status_code, addoper) VALUES
  ('TAXCUST001', 0, 90003, 'HOME', 0, 'Y', 'Y', 'GOOD', 'ADMIN');
-- The list-price rate structure, the organization's default.
INSERT INTO rate_structure (org_id, org_unit_id, rate_structure, descr, sort_order, default_structure_flag, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'LIST', 'List price', 1, 'Y', 'ADMIN');

-- The hotel reservation bridge: a conference whose registrants are bridged to the hotel
-- reservation system's event EVT1 (its stand-in listens on port 8773), and a registration of
-- the customer on order HOTEL1.
INSERT INTO product (product_id, org_id, org_unit_id, parent_product, product_code, short_name, long_name, subsystem, product_type_code, product_status_code, master_product_flag, available_to_orders_flag, available_date, valid_flag, addoper) VALUES
  (90003, 'CALNENIX', 'CALNENIX', 'CONF', 'CONF', 'Conference', 'Annual conference', 'MTG', 'M', 'A', 'Y', 'Y', DATE '2000-01-01', 'Y', 'ADMIN');
INSERT INTO mtg_product (product_id, enable_hotel_reservation_flag, hotel_reservation_event_id, registrant_type_source, addoper) VALUES
  (90003, 'Y', 'EVT1', 'ProductCode', 'ADMIN');
INSERT INTO order_master (order_no, order_date, org_id, org_unit_id, bill_master_customer_id, bill_sub_customer_id, ship_master_customer_id, ship_sub_customer_id, ship_address_id, ship_address_type_code, order_status_code, currency_code, addoper) VALUES
  ('HOTEL1', DATE '2020-01-01', 'CALNENIX', 'CALNENIX', 'ORDERCUST001', 0, 'ORDERCUST001', 0, 90001, 'HOME', 'A', 'USD', 'ADMIN');
INSERT INTO order_detail (order_no, order_line_no, order_date, product_id, org_id, org_unit_id, parent_product, product_code, subsystem, product_type_code, line_status_code, ship_master_customer_id, ship_sub_customer_id, ship_address_id, ship_address_type_code, order_qty, currency_code, addoper) VALUES
  ('HOTEL1', 1, DATE '2020-01-01', 90003, 'CALNENIX', 'CALNENIX', 'CONF', 'CONF', 'MTG', 'M', 'A', 'ORDERCUST001', 0, 90001, 'HOME', 1, 'USD', 'ADMIN');
INSERT INTO app_interface_parameter (org_id, org_unit_id, interface, parameter_name, parameter_value, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'PASSKEY', 'HOST_SERVER_TYPE', 'TEST', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'PASSKEY', 'TEST_HOST_URL', 'http://localhost:8773/', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'PASSKEY', 'PARTNER_ID', 'CALNENIX', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'PASSKEY', 'VERSION', '1', 'ADMIN');

-- Products and inventory, meetings, facilities, exhibitions, speakers, advertising: each
-- subsystem's default rate code in the list-price rate structure, the codes a new product, rate,
-- price and order line take.
INSERT INTO app_subsystem (subsystem, subsystem_name, active_flag, financial_flag, product_flag, addoper) VALUES
  ('MTG', 'Meetings', 'Y', 'Y', 'Y', 'ADMIN'),
  ('XBT', 'Exhibitions', 'Y', 'Y', 'Y', 'ADMIN'),
  ('ADV', 'Advertising', 'Y', 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO rate_structure_default_rate (org_id, org_unit_id, rate_structure, subsystem, default_rate_code, def_rate_structure_rate_flag, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'LIST', 'MISC', 'STD', 'Y', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'LIST', 'INV', 'STD', 'Y', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'LIST', 'MTG', 'STD', 'Y', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'LIST', 'XBT', 'STD', 'Y', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'LIST', 'ADV', 'STD', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO fgl_account_master (org_id, account, description, active_flag, account_class_code, account_function_code, addoper) VALUES
  ('CALNENIX', '1300', 'Inventory', 'Y', 'A', 'INV', 'ADMIN'),
  ('CALNENIX', '5100', 'Cost of goods sold', 'Y', 'X', 'COGS', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO product_warehouse (org_id, org_unit_id, warehouse_id, warehouse_name, active_flag, validate_bins_flag, pos_flag, country_code, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'MAIN', 'Main warehouse', 'Y', 'Y', 'N', 'USA', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO product_warehouse_bin (org_id, org_unit_id, warehouse_id, bin_location, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'MAIN', 'A1', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('MISC', 'RATE_STRUCTURE', 'Rate structure', 'Y', 'Y', 'LIST', 'ADMIN'),
  ('MISC', 'RATE', 'Rate code', 'Y', 'Y', 'STD', 'ADMIN'),
  ('MTG', 'RATE_STRUCTURE', 'Rate structure', 'Y', 'Y', 'LIST', 'ADMIN'),
  ('MTG', 'RATE', 'Rate code', 'Y', 'Y', 'STD', 'ADMIN'),
  ('MTG', 'PRODUCT_TYPE', 'Product type', 'Y', 'Y', 'M', 'ADMIN'),
  ('XBT', 'RATE_STRUCTURE', 'Rate structure', 'Y', 'Y', 'LIST', 'ADMIN'),
  ('XBT', 'RATE', 'Rate code', 'Y', 'Y', 'STD', 'ADMIN'),
  ('XBT', 'PRODUCT_TYPE', 'Product type', 'Y', 'Y', 'EXHIBITION', 'ADMIN'),
  ('XBT', 'BADGE_PER', 'Free badges per', 'Y', 'Y', 'BOOTH', 'ADMIN'),
  ('XBT', 'BOOTH_PRICING', 'Booth pricing', 'Y', 'Y', 'SQUNIT', 'ADMIN'),
  ('XBT', 'LINE_STATUS', 'Line status', 'Y', 'Y', 'A', 'ADMIN'),
  ('XBT', 'FULFILL_STATUS', 'Fulfillment status', 'Y', 'Y', 'A', 'ADMIN'),
  ('INV', 'TXN_TYPE', 'Inventory transaction type', 'Y', 'Y', 'RCPT', 'ADMIN'),
  ('INV', 'COST_METHOD', 'Cost method', 'Y', 'Y', 'AVERAGE', 'ADMIN'),
  ('INV', 'ADJUSTMENT', 'Adjustment reason', 'Y', 'Y', 'DAMAGED', 'ADMIN'),
  ('ORD', 'UNIT_OF_MEASURE', 'Unit of measure', 'Y', 'Y', 'EACH', 'ADMIN'),
  ('ORD', 'PRICING_METHOD', 'Pricing method', 'Y', 'Y', 'PROD', 'ADMIN'),
  ('ORD', 'SHORT_PAY_PROC', 'Short pay procedure', 'Y', 'Y', 'REJECT', 'ADMIN'),
  ('ADV', 'RATE', 'Rate code', 'Y', 'Y', 'X6', 'ADMIN'),
  ('ADV', 'RATE_STRUCTURE', 'Rate structure', 'Y', 'Y', 'LIST', 'ADMIN'),
  ('ADV', 'PRODUCT_TYPE', 'Product type', 'Y', 'Y', 'PROGRAM_FEE', 'ADMIN'),
  ('ADV', 'LINE_STATUS', 'Line status', 'Y', 'Y', 'A', 'ADMIN'),
  ('ADV', 'FULFILL_STATUS', 'Fulfillment status', 'Y', 'Y', 'A', 'ADMIN'),
  ('ADV', 'CONTRACT_STATUS', 'Contract status', 'Y', 'Y', 'ACTIVE', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('MISC', 'RATE_STRUCTURE', 'LIST', 'List price', 1, 'Y', 'Y', 'ADMIN'),
  ('MISC', 'RATE', 'STD', 'Standard', 1, 'Y', 'Y', 'ADMIN'),
  ('MTG', 'RATE_STRUCTURE', 'LIST', 'List price', 1, 'Y', 'Y', 'ADMIN'),
  ('MTG', 'RATE', 'STD', 'Standard', 1, 'Y', 'Y', 'ADMIN'),
  ('MTG', 'PRODUCT_TYPE', 'M', 'Meeting', 1, 'Y', 'Y', 'ADMIN'),
  ('MTG', 'PRODUCT_TYPE', 'S', 'Session', 2, 'Y', 'Y', 'ADMIN'),
  ('XBT', 'RATE_STRUCTURE', 'LIST', 'List price', 1, 'Y', 'Y', 'ADMIN'),
  ('XBT', 'RATE', 'STD', 'Standard', 1, 'Y', 'Y', 'ADMIN'),
  ('XBT', 'PRODUCT_TYPE', 'EXHIBITION', 'Exhibition', 1, 'Y', 'Y', 'ADMIN'),
  ('XBT', 'PRODUCT_TYPE', 'BOOTH', 'Booth', 2, 'Y', 'Y', 'ADMIN'),
  ('XBT', 'BADGE_PER', 'BOOTH', 'Booth', 1, 'Y', 'Y', 'ADMIN'),
  ('XBT', 'BOOTH_PRICING', 'SQUNIT', 'Per square unit', 1, 'Y', 'Y', 'ADMIN'),
  ('XBT', 'BOOTH_PRICING', 'PRODUCT', 'Per product', 2, 'Y', 'Y', 'ADMIN'),
  ('XBT', 'LINE_STATUS', 'A', 'Active', 1, 'Y', 'Y', 'ADMIN'),
  ('XBT', 'FULFILL_STATUS', 'A', 'Active', 1, 'Y', 'Y', 'ADMIN'),
  ('INV', 'PRODUCT_TYPE', 'I', 'Individual item', 2, 'Y', 'Y', 'ADMIN'),
  ('INV', 'TXN_TYPE', 'RCPT', 'Receipt', 1, 'Y', 'Y', 'ADMIN'),
  ('INV', 'TXN_TYPE', 'ADJ', 'Adjustment', 2, 'Y', 'Y', 'ADMIN'),
  ('INV', 'COST_METHOD', 'AVERAGE', 'Average cost', 1, 'Y', 'Y', 'ADMIN'),
  ('INV', 'ADJUSTMENT', 'DAMAGED', 'Damaged', 1, 'Y', 'Y', 'ADMIN'),
  ('ORD', 'UNIT_OF_MEASURE', 'EACH', 'Each', 1, 'Y', 'Y', 'ADMIN'),
  ('ORD', 'PRICING_METHOD', 'PROD', 'Product', 1, 'Y', 'Y', 'ADMIN'),
  ('ORD', 'SHORT_PAY_PROC', 'REJECT', 'Reject', 1, 'Y', 'Y', 'ADMIN'),
  ('ORD', 'SHORT_PAY_PROC', 'AR', 'Leave on AR', 2, 'Y', 'Y', 'ADMIN'),
  ('ADV', 'CONTRACT_STATUS', 'ACTIVE', 'Active', 1, 'Y', 'Y', 'ADMIN'),
  ('ADV', 'RATE', 'STD', 'Standard', 2, 'Y', 'Y', 'ADMIN'),
  ('ADV', 'RATE_STRUCTURE', 'LIST', 'List price', 1, 'Y', 'Y', 'ADMIN'),
  ('ADV', 'PRODUCT_TYPE', 'PROGRAM_FEE', 'Program fee', 1, 'Y', 'Y', 'ADMIN'),
  ('ADV', 'LINE_STATUS', 'A', 'Active', 1, 'Y', 'Y', 'ADMIN'),
  ('ADV', 'FULFILL_STATUS', 'A', 'Active', 1, 'Y', 'Y', 'ADMIN'),
  ('ADV', 'FULFILL_STATUS', 'N', 'Not fulfilled', 2, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
-- An advertising rate of six insertions (its frequency commitment in option 1).
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, option_1, addoper) VALUES
  ('ADV', 'RATE', 'X6', 'Six insertions', 1, 'Y', 'Y', '6', 'ADMIN') ON CONFLICT DO NOTHING;
-- A media sold on its own, a program book (ADS), invoiced on the order date: a new advertising
-- product is sold in it (its parent product).
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('ADV', 'MEDIA_TYPE', 'Media type', 'Y', 'Y', 'STANDALONE_ADV', 'ADMIN'),
  ('ADV', 'MEDIA_CLASS', 'Media class', 'Y', 'Y', 'PRINT', 'ADMIN'),
  ('ADV', 'INVOICE_RULE', 'Invoice rule', 'Y', 'Y', 'ORDER_DATE', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('ADV', 'MEDIA_TYPE', 'STANDALONE_ADV', 'Standalone', 1, 'Y', 'Y', 'ADMIN'),
  ('ADV', 'MEDIA_CLASS', 'PRINT', 'Print', 1, 'Y', 'Y', 'ADMIN'),
  ('ADV', 'INVOICE_RULE', 'ORDER_DATE', 'Order date', 1, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO adv_media (org_id, org_unit_id, media_code, descr, active_flag, requires_contract_flag, media_type_code, media_class_code, invoice_rule_code, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'ADS', 'Program book', 'Y', 'N', 'STANDALONE_ADV', 'PRINT', 'ORDER_DATE', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'OLDADS', 'Old program book', 'N', 'N', 'STANDALONE_ADV', 'PRINT', 'ORDER_DATE', 'ADMIN');
-- A product's account and revenue distribution: its revenue recognition method (invoiced) in each
-- product subsystem, the percent distribution method, and the accounts of company 01 a new product
-- of each takes: its account's defaults (AR, prepaid, discounts, cancellation, write-off) and the
-- default pair of a revenue and a deferred revenue account.
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('MTG', 'REVENUE_RECOG_METHOD', 'Revenue recognition method', 'Y', 'Y', 'INVOICE', 'ADMIN'),
  ('MISC', 'REVENUE_RECOG_METHOD', 'Revenue recognition method', 'Y', 'Y', 'INVOICE', 'ADMIN'),
  ('INV', 'REVENUE_RECOG_METHOD', 'Revenue recognition method', 'Y', 'Y', 'INVOICE', 'ADMIN'),
  ('XBT', 'REVENUE_RECOG_METHOD', 'Revenue recognition method', 'Y', 'Y', 'INVOICE', 'ADMIN'),
  ('MBR', 'REVENUE_RECOG_METHOD', 'Revenue recognition method', 'Y', 'Y', 'INVOICE', 'ADMIN'),
  ('SUB', 'REVENUE_RECOG_METHOD', 'Revenue recognition method', 'Y', 'Y', 'INVOICE', 'ADMIN'),
  ('FND', 'REVENUE_RECOG_METHOD', 'Revenue recognition method', 'Y', 'Y', 'INVOICE', 'ADMIN'),
  ('ECD', 'REVENUE_RECOG_METHOD', 'Revenue recognition method', 'Y', 'Y', 'INVOICE', 'ADMIN'),
  ('ADV', 'REVENUE_RECOG_METHOD', 'Revenue recognition method', 'Y', 'Y', 'INVOICE', 'ADMIN'),
  ('ORD', 'DISTRIBUTION_METHOD', 'Distribution method', 'Y', 'Y', 'PERCENT', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('MTG', 'REVENUE_RECOG_METHOD', 'INVOICE', 'On invoice', 1, 'Y', 'Y', 'ADMIN'),
  ('MISC', 'REVENUE_RECOG_METHOD', 'INVOICE', 'On invoice', 1, 'Y', 'Y', 'ADMIN'),
  ('INV', 'REVENUE_RECOG_METHOD', 'INVOICE', 'On invoice', 1, 'Y', 'Y', 'ADMIN'),
  ('XBT', 'REVENUE_RECOG_METHOD', 'INVOICE', 'On invoice', 1, 'Y', 'Y', 'ADMIN'),
  ('MBR', 'REVENUE_RECOG_METHOD', 'INVOICE', 'On invoice', 1, 'Y', 'Y', 'ADMIN'),
  ('SUB', 'REVENUE_RECOG_METHOD', 'INVOICE', 'On invoice', 1, 'Y', 'Y', 'ADMIN'),
  ('FND', 'REVENUE_RECOG_METHOD', 'INVOICE', 'On invoice', 1, 'Y', 'Y', 'ADMIN'),
  ('ECD', 'REVENUE_RECOG_METHOD', 'INVOICE', 'On invoice', 1, 'Y', 'Y', 'ADMIN'),
  ('ADV', 'REVENUE_RECOG_METHOD', 'INVOICE', 'On invoice', 1, 'Y', 'Y', 'ADMIN'),
  ('ORD', 'DISTRIBUTION_METHOD', 'PERCENT', 'Percent', 1, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO fgl_account_master (org_id, account, description, active_flag, account_class_code, account_function_code, company_number, addoper) VALUES
  ('CALNENIX', '4000', 'Revenue', 'Y', 'R', 'REV', '01', 'ADMIN'),
  ('CALNENIX', '2400', 'Deferred revenue', 'Y', 'L', NULL, '01', 'ADMIN'),
  ('CALNENIX', '4900', 'Discounts', 'Y', 'X', NULL, '01', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO fgl_product_account_default (org_id, org_unit_id, subsystem, ar_account, ppl_account, agency_disc_account, agency_deferred_disc_account, discount_account, deferred_discount_account, cancellation_account, writeoff_account, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'MTG', '1200', '2400', '4900', '4900', '4900', '4900', '4000', '6100', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'MISC', '1200', '2400', '4900', '4900', '4900', '4900', '4000', '6100', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'INV', '1200', '2400', '4900', '4900', '4900', '4900', '4000', '6100', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'XBT', '1200', '2400', '4900', '4900', '4900', '4900', '4000', '6100', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'MBR', '1200', '2400', '4900', '4900', '4900', '4900', '4000', '6100', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'SUB', '1200', '2400', '4900', '4900', '4900', '4900', '4000', '6100', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'FND', '1200', '2400', '4900', '4900', '4900', '4900', '4000', '6100', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'ECD', '1200', '2400', '4900', '4900', '4900', '4900', '4000', '6100', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'ADV', '1200', '2400', '4900', '4900', '4900', '4900', '4000', '6100', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO fgl_system_account (org_id, org_unit_id, company_number, payable_account, addoper) VALUES
  ('CALNENIX', 'CALNENIX', '01', '2400', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO fgl_revenue_account_pair (org_id, org_unit_id, subsystem, revenue_account, deferred_account, system_default_flag, active_flag, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'MTG', '4000', '2400', 'Y', 'Y', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'MISC', '4000', '2400', 'Y', 'Y', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'INV', '4000', '2400', 'Y', 'Y', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'XBT', '4000', '2400', 'Y', 'Y', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'MBR', '4000', '2400', 'Y', 'Y', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'SUB', '4000', '2400', 'Y', 'Y', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'FND', '4000', '2400', 'Y', 'Y', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'ECD', '4000', '2400', 'Y', 'Y', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'ADV', '4000', '2400', 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
-- Digital content: its subsystem and a download's content source, content type and time unit.
INSERT INTO app_subsystem (subsystem, subsystem_name, active_flag, financial_flag, product_flag, addoper) VALUES
  ('ECD', 'Digital content', 'Y', 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('ECD', 'CONTENT_SOURCE', 'Content source', 'Y', 'Y', 'FILE', 'ADMIN'),
  ('ECD', 'CONTENT_TYPE', 'Content type', 'Y', 'Y', 'PDF', 'ADMIN'),
  ('ECD', 'TIME_TO_DOWNLOAD_UNIT', 'Time to download unit', 'Y', 'Y', 'DAY', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('ECD', 'CONTENT_SOURCE', 'FILE', 'File', 1, 'Y', 'Y', 'ADMIN'),
  ('ECD', 'CONTENT_SOURCE', 'URL', 'Link', 2, 'Y', 'Y', 'ADMIN'),
  ('ECD', 'CONTENT_TYPE', 'PDF', 'PDF document', 1, 'Y', 'Y', 'ADMIN'),
  ('ECD', 'TIME_TO_DOWNLOAD_UNIT', 'DAY', 'Days', 1, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
-- A digital content product's type (the one a new product takes), rate, line and fulfillment
-- codes, an ordered file's availability, and its default rate in the list-price rate structure.
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('ECD', 'PRODUCT_TYPE', 'Product type', 'Y', 'Y', 'I', 'ADMIN'),
  ('ECD', 'RATE_STRUCTURE', 'Rate structure', 'Y', 'Y', 'LIST', 'ADMIN'),
  ('ECD', 'RATE', 'Rate code', 'Y', 'Y', 'STD', 'ADMIN'),
  ('ECD', 'LINE_STATUS', 'Line status', 'Y', 'Y', 'A', 'ADMIN'),
  ('ECD', 'FULFILL_STATUS', 'Fulfillment status', 'Y', 'Y', 'A', 'ADMIN'),
  ('ECD', 'FILE_AVAILABILITY_STATUS', 'File availability status', 'Y', 'Y', 'AVAILABLE', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('ECD', 'PRODUCT_TYPE', 'I', 'Digital item', 1, 'Y', 'Y', 'ADMIN'),
  ('ECD', 'RATE_STRUCTURE', 'LIST', 'List price', 1, 'Y', 'Y', 'ADMIN'),
  ('ECD', 'RATE', 'STD', 'Standard', 1, 'Y', 'Y', 'ADMIN'),
  ('ECD', 'LINE_STATUS', 'A', 'Active', 1, 'Y', 'Y', 'ADMIN'),
  ('ECD', 'FULFILL_STATUS', 'A', 'Active', 1, 'Y', 'Y', 'ADMIN'),
  ('ECD', 'FILE_AVAILABILITY_STATUS', 'AVAILABLE', 'Available', 1, 'Y', 'Y', 'ADMIN'),
  ('ECD', 'FILE_AVAILABILITY_STATUS', 'NOT_AVAILABLE', 'Not available', 2, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO rate_structure_default_rate (org_id, org_unit_id, rate_structure, subsystem, default_rate_code, def_rate_structure_rate_flag, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'LIST', 'ECD', 'STD', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
-- A customer kept as a speaker and an advertiser.
INSERT INTO customer (master_customer_id, sub_customer_id, org_id, org_unit_id, record_type, first_name, last_name, label_name, search_name, customer_class_code, customer_status_code, addoper) VALUES
  ('000000900001', 0, 'CALNENIX', 'CALNENIX', 'I', 'Sam', 'Speaker', 'Sam Speaker', 'SPEAKER', 'INDIV', 'ACTIVE', 'ADMIN'),
  ('000000900002', 0, 'CALNENIX', 'CALNENIX', 'C', NULL, 'Acme Ads', 'Acme Ads', 'ACME ADS', 'COMPANY', 'ACTIVE', 'ADMIN') ON CONFLICT DO NOTHING;
-- Sales force and call center: the call topics staff are assigned to, and two open calls and
-- a resolved one tracked for ADMIN under billing / refunds.
INSERT INTO app_subsystem (subsystem, subsystem_name, active_flag, financial_flag, product_flag, addoper) VALUES
  ('MRM', 'Call center', 'Y', 'N', 'N', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('MRM', 'CALL_TOPIC', 'Call topic', 'Y', 'Y', 'BILLING', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('MRM', 'CALL_TOPIC', 'BILLING', 'Billing', 1, 'Y', 'N', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_subcode (subsystem, type, code, subcode, descr, display_order, active_flag, addoper) VALUES
  ('MRM', 'CALL_TOPIC', 'BILLING', 'REFUND', 'Refunds', 1, 'Y', 'ADMIN'),
  ('MRM', 'CALL_TOPIC', 'BILLING', 'DISPUTE', 'Disputes', 2, 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
-- A logged call: the contact-tracking activity and the call type a new call defaults to.
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('CUS', 'ACTIVITY', 'Activity', 'Y', 'Y', 'CONTACTTRACKING', 'ADMIN'),
  ('MRM', 'CALL_TYPE', 'Call type', 'Y', 'Y', 'PHONE-INBOUND', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('CUS', 'ACTIVITY', 'CONTACTTRACKING', 'Contact tracking', 1, 'Y', 'Y', 'ADMIN'),
  ('MRM', 'CALL_TYPE', 'PHONE-INBOUND', 'Inbound call', 1, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO cus_activity (cus_activity_id, org_id, org_unit_id, activity_code, resolved_flag, staff_user_id, call_topic_code, call_topic_subcode, addoper) VALUES
  (9200001, 'CALNENIX', 'CALNENIX', 'CONTACTTRACKING', 'N', 'ADMIN', 'BILLING', 'REFUND', 'ADMIN'),
  (9200002, 'CALNENIX', 'CALNENIX', 'CONTACTTRACKING', 'N', 'ADMIN', 'BILLING', 'REFUND', 'ADMIN'),
  (9200003, 'CALNENIX', 'CALNENIX', 'CONTACTTRACKING', 'Y', 'ADMIN', 'BILLING', 'REFUND', 'ADMIN') ON CONFLICT DO NOTHING;
-- The sales-force codes a territory and its goals take (a region is level 1, a district level
-- 2 in option 1), the groups a hierarchy link's related territory is in, the sales-force
-- subsystem earning commission at its rate code, and an inactive region.
INSERT INTO app_subsystem (subsystem, subsystem_name, active_flag, financial_flag, product_flag, sales_comm_enabled_flag, addoper) VALUES
  ('SFA', 'Sales force', 'Y', 'N', 'N', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('SFA', 'SALES_TERRITORY_TYPE', 'Sales territory type', 'Y', 'Y', 'SALES', 'ADMIN'),
  ('SFA', 'SALES_TERRITORY_GROUP', 'Sales territory group', 'Y', 'Y', 'REGION', 'ADMIN'),
  ('SFA', 'RELATED_SALES_TERRITORY_GROUP', 'Related sales territory group', 'Y', 'Y', 'REGION', 'ADMIN'),
  ('SFA', 'SALES_TERRITORY_STATUS', 'Sales territory status', 'Y', 'Y', 'ACTIVE', 'ADMIN'),
  ('SFA', 'COMMISSION_PCT_RULE', 'Commission percent rule', 'Y', 'Y', 'RATE_CODE', 'ADMIN'),
  ('SFA', 'GOAL_PERIOD', 'Goal period', 'Y', 'Y', 'ANNUAL', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, option_1, addoper) VALUES
  ('SFA', 'SALES_TERRITORY_TYPE', 'SALES', 'Sales', 1, 'Y', 'Y', NULL, 'ADMIN'),
  ('SFA', 'SALES_TERRITORY_GROUP', 'REGION', 'Region', 1, 'Y', 'Y', '1', 'ADMIN'),
  ('SFA', 'SALES_TERRITORY_GROUP', 'DISTRICT', 'District', 2, 'Y', 'Y', '2', 'ADMIN'),
  ('SFA', 'RELATED_SALES_TERRITORY_GROUP', 'REGION', 'Region', 1, 'Y', 'Y', NULL, 'ADMIN'),
  ('SFA', 'RELATED_SALES_TERRITORY_GROUP', 'DISTRICT', 'District', 2, 'Y', 'Y', NULL, 'ADMIN'),
  ('SFA', 'SALES_TERRITORY_STATUS', 'ACTIVE', 'Active', 1, 'Y', 'Y', NULL, 'ADMIN'),
  ('SFA', 'SALES_TERRITORY_STATUS', 'INACTIVE', 'Inactive', 2, 'Y', 'Y', NULL, 'ADMIN'),
  ('SFA', 'COMMISSION_PCT_RULE', 'RATE_CODE', 'Rate code', 1, 'Y', 'Y', NULL, 'ADMIN'),
  ('SFA', 'COMMISSION_PCT_RULE', 'SALES_REP_PCT', 'Sales rep percent', 2, 'Y', 'Y', NULL, 'ADMIN'),
  ('SFA', 'GOAL_PERIOD', 'ANNUAL', 'Annual', 1, 'Y', 'Y', NULL, 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_org_unit_sales_commission (org_id, org_unit_id, subsystem, default_commission_pct_rule_code, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'SFA', 'RATE_CODE', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO sfa_sales_territory (org_id, org_unit_id, sales_territory, sales_territory_descr, sales_territory_group_level_no, sales_territory_status_date, sales_territory_type_code, sales_territory_group_code, commission_pct_rule_code, sales_territory_status_code, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'CLOSEDREG', 'Closed region', 1, DATE '2020-01-01', 'SALES', 'REGION', 'SALES_REP_PCT', 'INACTIVE', 'ADMIN') ON CONFLICT DO NOTHING;

-- Subscriptions and facilities: the subscription subsystem, its product type and its issue
-- fulfillment type; a meeting room type; a company kept as a meeting facility and an individual
-- who may not be one.
INSERT INTO app_subsystem (subsystem, subsystem_name, active_flag, financial_flag, product_flag, addoper) VALUES
  ('SUB', 'Subscriptions', 'Y', 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('SUB', 'PRODUCT_TYPE', 'Product type', 'Y', 'Y', 'SUB', 'ADMIN'),
  ('SUB', 'FULFILLMENT_TYPE', 'Fulfillment type', 'Y', 'Y', 'ISSUE', 'ADMIN'),
  ('MTG', 'ROOM_TYPE', 'Room type', 'Y', 'Y', 'HALL', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('SUB', 'PRODUCT_TYPE', 'SUB', 'Subscription', 1, 'Y', 'Y', 'ADMIN'),
  ('SUB', 'FULFILLMENT_TYPE', 'ISSUE', 'Issue', 1, 'Y', 'Y', 'ADMIN'),
  ('MTG', 'ROOM_TYPE', 'HALL', 'Hall', 1, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO customer (master_customer_id, sub_customer_id, org_id, org_unit_id, record_type, first_name, last_name, label_name, search_name, customer_class_code, customer_status_code, addoper) VALUES
  ('000000910001', 0, 'CALNENIX', 'CALNENIX', 'C', NULL, 'Grand Hall', 'Grand Hall', 'GRAND HALL', 'COMPANY', 'ACTIVE', 'ADMIN'),
  ('000000910002', 0, 'CALNENIX', 'CALNENIX', 'I', 'Ivy', 'Host', 'Ivy Host', 'HOST', 'INDIV', 'ACTIVE', 'ADMIN') ON CONFLICT DO NOTHING;
-- A saved schedule of the conference (90003) in a room of the Grand Hall.
INSERT INTO mtg_room_schedule_master (mtg_room_schedule_master_id, org_id, org_unit_id, facility_mast_cust, facility_sub_cust, facility_room_id, start_date, end_date, setup_time, breakdown_time, product_id, schedule_source_code, room_reservation_status_code, addoper) VALUES
  (990001, 'CALNENIX', 'CALNENIX', '000000910001', 0, 'R1', TIMESTAMP '2030-01-10 09:00', TIMESTAMP '2030-01-10 11:00', 0, 0, 90003, 'MTG', 'MEETING', 'ADMIN');
-- A subscription's rate, line and start-issue codes (an order starts with the next issue), its
-- default rate in the list-price rate structure, and a journal at 60.00 for a term of two issues
-- (rate LIST/STD), set up and valid, with its issues of 2031 (a term ends before the last issue).
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('SUB', 'RATE_STRUCTURE', 'Rate structure', 'Y', 'Y', 'LIST', 'ADMIN'),
  ('SUB', 'RATE', 'Rate code', 'Y', 'Y', 'STD', 'ADMIN'),
  ('SUB', 'START_ISSUE', 'Start issue', 'Y', 'Y', 'NEXT', 'ADMIN'),
  ('SUB', 'LINE_STATUS', 'Line status', 'Y', 'Y', 'A', 'ADMIN'),
  ('SUB', 'FULFILL_STATUS', 'Fulfillment status', 'Y', 'Y', 'A', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('SUB', 'RATE_STRUCTURE', 'LIST', 'List price', 1, 'Y', 'Y', 'ADMIN'),
  ('SUB', 'RATE', 'STD', 'Standard', 1, 'Y', 'Y', 'ADMIN'),
  ('SUB', 'START_ISSUE', 'NEXT', 'Next issue', 1, 'Y', 'Y', 'ADMIN'),
  ('SUB', 'LINE_STATUS', 'A', 'Active', 1, 'Y', 'Y', 'ADMIN'),
  ('SUB', 'LINE_STATUS', 'C', 'Cancelled', 2, 'Y', 'Y', 'ADMIN'),
  ('SUB', 'FULFILL_STATUS', 'A', 'Active', 1, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO rate_structure_default_rate (org_id, org_unit_id, rate_structure, subsystem, default_rate_code, def_rate_structure_rate_flag, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'LIST', 'SUB', 'STD', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO product (product_id, org_id, org_unit_id, parent_product, product_code, short_name, long_name, subsystem, product_status_code, master_product_flag, available_to_orders_flag, available_date, renewable_flag, create_transaction_flag, valid_flag, addoper) VALUES
  (90011, 'CALNENIX', 'CALNENIX', 'JOURNAL', 'JOURNAL', 'Journal', 'Journal', 'SUB', 'A', 'Y', 'Y', DATE '2000-01-01', 'Y', 'Y', 'Y', 'ADMIN');
INSERT INTO sub_product (product_id, fulfillment_type_code, start_issue_code, shipping_country, renew_window_number, renew_window_code, default_grace_units, addoper) VALUES
  (90011, 'ISSUE', 'NEXT', 'USA', 3, 'MONTH', 0, 'ADMIN');
INSERT INTO sub_issue (product_id, issue_seq, supplement_seq, volume, issue, descr, issue_date, mail_date, addoper) VALUES
  (90011, 1, 0, 0, 1, 'January', DATE '2031-01-01', DATE '2030-12-27', 'ADMIN'),
  (90011, 2, 0, 0, 2, 'February', DATE '2031-02-01', DATE '2031-01-27', 'ADMIN'),
  (90011, 3, 0, 0, 3, 'March', DATE '2031-03-01', DATE '2031-02-24', 'ADMIN');
INSERT INTO product_rate_code (product_id, rate_structure, rate_code, descr, sort_order, no_of_units, active_flag, ecommerce_flag, default_rate_flag, prorate_amount_flag, back_issues_flag, renew_as_rate_structure, renew_as_rate_code, addoper) VALUES
  (90011, 'LIST', 'STD', 'Standard', 1, 2, 'Y', 'N', 'Y', 'N', 'N', 'LIST', 'STD', 'ADMIN');
INSERT INTO product_pricing (product_id, rate_structure, rate_code, currency_code, price_begin_date, price, addoper) VALUES
  (90011, 'LIST', 'STD', 'USD', DATE '2000-01-01', 60, 'ADMIN');
INSERT INTO product_account (product_id, effective_begin_date, pay_priority, taxable_flag, ar_account, ppl_account, addoper) VALUES
  (90011, DATE '2000-01-01', 1, 'N', '1200', '4000', 'ADMIN');
INSERT INTO product_revenue_distribution_master (product_id, effective_begin_date, linked_product_id, distribution_method_code, addoper) VALUES
  (90011, DATE '2000-01-01', 90011, 'PERCENT', 'ADMIN');
INSERT INTO product_revenue_distribution (product_id, effective_begin_date, revenue_account, linked_product_id, distribution_pct, priority, addoper) VALUES
  (90011, DATE '2000-01-01', '4000', 90011, 100, 1, 'ADMIN');
-- A magazine of a single issue, the linked product of an issue-based media (MAGADS).
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('ADV', 'MEDIA_TYPE', 'ISSUE_BASED', 'Issue based', 2, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO product (product_id, org_id, org_unit_id, parent_product, product_code, short_name, long_name, subsystem, product_status_code, master_product_flag, available_to_orders_flag, available_date, renewable_flag, create_transaction_flag, valid_flag, addoper) VALUES
  (90441, 'CALNENIX', 'CALNENIX', 'MAGAZINE', 'MAGAZINE', 'Magazine', 'Magazine', 'SUB', 'A', 'Y', 'Y', DATE '2000-01-01', 'Y', 'Y', 'Y', 'ADMIN');
INSERT INTO sub_product (product_id, fulfillment_type_code, start_issue_code, shipping_country, renew_window_number, renew_window_code, default_grace_units, addoper) VALUES
  (90441, 'ISSUE', 'NEXT', 'USA', 3, 'MONTH', 0, 'ADMIN');
INSERT INTO sub_issue (product_id, issue_seq, supplement_seq, volume, issue, descr, issue_date, mail_date, ordered_qty, damaged_qty, fulfilled_qty, back_issues_qty, single_copy_qty, available_qty, replacement_qty, addoper) VALUES
  (90441, 1, 0, 0, 1, 'Spring', DATE '2031-03-01', DATE '2031-02-24', 0, 0, 0, 0, 0, 0, 0, 'ADMIN');
INSERT INTO adv_media (org_id, org_unit_id, media_code, descr, active_flag, requires_contract_flag, media_type_code, media_class_code, invoice_rule_code, linked_product_id, linked_product_subsystem, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'MAGADS', 'Magazine ads', 'Y', 'N', 'ISSUE_BASED', 'PRINT', 'ORDER_DATE', 90441, 'SUB', 'ADMIN');
-- Order MBRSUB1: the customer's membership line, which holds the journal as its member-benefit
-- subscription (not transferred to another edition).
INSERT INTO order_master (order_no, order_date, org_id, org_unit_id, bill_master_customer_id, bill_sub_customer_id, ship_master_customer_id, ship_sub_customer_id, ship_address_id, ship_address_type_code, order_status_code, currency_code, addoper) VALUES
  ('MBRSUB1', DATE '2020-01-01', 'CALNENIX', 'CALNENIX', 'ORDERCUST001', 0, 'ORDERCUST001', 0, 90001, 'HOME', 'A', 'USD', 'ADMIN');
INSERT INTO order_detail (order_no, order_line_no, order_date, product_id, org_id, org_unit_id, parent_product, product_code, subsystem, product_type_code, line_status_code, ship_master_customer_id, ship_sub_customer_id, ship_address_id, ship_address_type_code, order_qty, currency_code, addoper) VALUES
  ('MBRSUB1', 1, DATE '2020-01-01', 90010, 'CALNENIX', 'CALNENIX', 'REGULAR', 'MEMBER', 'MBR', 'I', 'A', 'ORDERCUST001', 0, 90001, 'HOME', 1, 'USD', 'ADMIN');
INSERT INTO order_mbr_subscription (order_no, order_line_no, master_customer_id, sub_customer_id, sub_product_id, cus_address_id, order_qty, transfer_print_digital_code, addoper) VALUES
  ('MBRSUB1', 1, 'ORDERCUST001', 0, 90011, 90001, 1, 'N', 'ADMIN');
-- Credit cards: a VISA receipt type authorized through the VERISIGN payment handler for the
-- merchant CALNENIX, its GL cash account, the handler's and the merchant's settings (APP014; the
-- gateway is the stand-in of stubs/), and a customer who pays by card.
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('CCP', 'PAYMENT_HANDLER', 'Payment handler', 'Y', 'Y', 'VERISIGN', 'ADMIN'),
  ('CCP', 'CREDIT_CARD_TYPE', 'Credit card type', 'Y', 'Y', 'VISA', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('CCP', 'PAYMENT_HANDLER', 'VERISIGN', 'VeriSign', 1, 'Y', 'Y', 'ADMIN'),
  ('CCP', 'CREDIT_CARD_TYPE', 'VISA', 'Visa', 1, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO far_receipt_type (org_id, org_unit_id, receipt_type_code, descr, display_order, credit_card_receipt_flag, default_for_new_batch_flag, active_flag, availability_code, echeck_receipt_flag, payment_handler_code, credit_card_type_code, cc_start_digits, cc_length, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'VISA', 'Visa', 2, 'Y', 'N', 'Y', 'BOTH', 'N', 'VERISIGN', 'VISA', '4', '16', 'ADMIN');
INSERT INTO fgl_cash_account (org_id, org_unit_id, receipt_type_code, debit_account, company_number, currency_code, default_flag, default_for_web_flag, merchant_id, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'VISA', '10100000', '01', 'USD', 'Y', 'N', 'CALNENIX', 'ADMIN');
INSERT INTO app_interface_parameter (org_id, org_unit_id, interface, parameter_name, parameter_value, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'VERISIGN', 'HOST URL', 'https://gateway.test', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'VERISIGN', 'HOST PORT', '443', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'VERISIGN', 'TRANSACTION TIMEOUT', '60', 'ADMIN');
INSERT INTO app_interface_parameter_master (org_id, org_unit_id, interface, interface_ext, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'VERISIGN', 'CALNENIX', 'ADMIN');
INSERT INTO app_interface_parameter_dtl (org_id, org_unit_id, interface, interface_ext, record_type, parameter_name, parameter_value, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'VERISIGN', 'CALNENIX', 'MERCHANT', 'VENDOR', 'calnenix', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'VERISIGN', 'CALNENIX', 'MERCHANT', 'PARTNER', 'PayPal', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'VERISIGN', 'CALNENIX', 'MERCHANT', 'CURRENCY', 'USD', 'ADMIN');
INSERT INTO customer (master_customer_id, sub_customer_id, org_id, org_unit_id, record_type, first_name, last_name, label_name, search_name, customer_class_code, customer_status_code, can_place_order_flag, addoper) VALUES
  ('CC0000000001', 0, 'CALNENIX', 'CALNENIX', 'I', 'Ada', 'Cardholder', 'Ada Cardholder', 'CARDHOLDER ADA', 'INDIV', 'ACTIVE', 'Y', 'ADMIN');
INSERT INTO cus_address (cus_address_id, master_customer_id, sub_customer_id, address_1, city, state, postal_code, country_code, address_status_code, addoper) VALUES
  (94001, 'CC0000000001', 0, '1 Main St', 'Boston', 'MA', '02110', 'USA', 'GOOD', 'ADMIN');
INSERT INTO cus_address_detail (master_customer_id, sub_customer_id, cus_address_id, address_type_code, priority_seq, ship_to_flag, bill_to_flag, address_status_code, addoper) VALUES
  ('CC0000000001', 0, 94001, 'HOME', 0, 'Y', 'Y', 'GOOD', 'ADMIN');
-- The text of the expired-card issue (CCP 10), which pre-validation reports.
INSERT INTO app_message_text (subsystem, message_id, language, message_text, addoper) VALUES
  ('CCP', 10, 'EN-US', 'The credit card has expired or its expiration date is not valid.', 'ADMIN') ON CONFLICT DO NOTHING;
-- Application setup and notifications: the notification service's subsystem, its e-mail and
-- mobile service types and a queue of the organization unit.
INSERT INTO app_subsystem (subsystem, subsystem_name, active_flag, financial_flag, product_flag, addoper) VALUES
  ('NTS', 'Notification service', 'Y', 'N', 'N', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('NTS', 'NTS_SERVICE_TYPE', 'Notification service type', 'Y', 'Y', 'EMAIL', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('NTS', 'NTS_SERVICE_TYPE', 'EMAIL', 'E-mail', 1, 'Y', 'Y', 'ADMIN'),
  ('NTS', 'NTS_SERVICE_TYPE', 'MOBILE', 'Mobile', 2, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO nts_notification_queue (service_queue_name, service_queue_description, active_flag, org_id, org_unit_id, addoper) VALUES
  ('NOTICEQ', 'Member notices', 'Y', 'CALNENIX', 'CALNENIX', 'ADMIN') ON CONFLICT DO NOTHING;
-- The organization's own notification procedure (the notification service lists the usp_NTS_NOTIFY_
-- functions): the customers it mails.
CREATE OR REPLACE FUNCTION usp_NTS_NOTIFY_RENEWALS() RETURNS TABLE (MASTER_CUSTOMER_ID citext, SUB_CUSTOMER_ID integer) LANGUAGE sql STABLE AS $$
  SELECT master_customer_id, sub_customer_id FROM customer WHERE customer_status_code = 'ACTIVE'
$$;
-- Jobs: a reporting application whose jobs may be cancelled and run side by side, with one
-- text parameter, a queue, and a user's setup of it (priority 3 on that queue) giving that
-- parameter a value; the job statuses.
INSERT INTO app_subsystem (subsystem, subsystem_name, active_flag, financial_flag, product_flag, addoper) VALUES
  ('TRS', 'Reporting', 'Y', 'N', 'N', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('TRS', 'STATUS', 'Job status', 'Y', 'Y', 'NEW', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('TRS', 'STATUS', 'NEW', 'New', 1, 'Y', 'Y', 'ADMIN'),
  ('TRS', 'STATUS', 'COMPLETED', 'Completed', 2, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
-- A reporting application's type and how it is submitted (BATCH: run by the job queue).
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('TRS', 'APPLICATION_TYPE', 'Application type', 'Y', 'Y', 'REPORT', 'ADMIN'),
  ('TRS', 'SUBMIT_TYPE', 'Submit type', 'Y', 'Y', 'BATCH', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('TRS', 'APPLICATION_TYPE', 'REPORT', 'Report', 1, 'Y', 'Y', 'ADMIN'),
  ('TRS', 'SUBMIT_TYPE', 'BATCH', 'Batch', 1, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO trs_application (application, program_name, job_priority, allow_kill_flag, allow_concurrent_runs_flag, addoper) VALUES
  ('RENEWRPT', 'renewals.rpt', 5, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO trs_appl_parameter (application, parameter_name, param_caption, display_order, datatype_code, addoper) VALUES
  ('RENEWRPT', 'REGION', 'Region', 1, 'S', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO trs_job_queue (job_queue, job_queue_name, active_flag, jobs_on_hold_flag, max_jobs_allowed, default_queue_flag, addoper) VALUES
  ('RENEWQ', 'Renewal reports', 'Y', 'N', 5, 'N', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO trs_user_setup (application, org_id, org_unit_id, setup_code, description, job_priority, public_flag, default_flag, job_queue, addoper) VALUES
  ('RENEWRPT', 'CALNENIX', 'CALNENIX', 'MONTHLY', 'Monthly renewals', 3, 'Y', 'Y', 'RENEWQ', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO trs_user_parameter (application, org_id, org_unit_id, setup_code, parameter_name, default_value, prompt_flag, addoper) VALUES
  ('RENEWRPT', 'CALNENIX', 'CALNENIX', 'MONTHLY', 'REGION', 'WEST', 'N', 'ADMIN') ON CONFLICT DO NOTHING;
-- Metadata: the control types of a user table's columns.
INSERT INTO app_subsystem (subsystem, subsystem_name, active_flag, financial_flag, product_flag, addoper) VALUES
  ('META', 'Metadata', 'Y', 'N', 'N', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('META', 'CONTROLTYPE', 'Control type', 'Y', 'Y', 'TEXTBOX', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('META', 'CONTROLTYPE', 'TEXTBOX', 'Text box', 1, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
-- Miscellaneous: hotel blocking; a meeting held from 2030-06-10, a hotel (facility) whose
-- contact is its own customer record, its KING room type, and the block types of meetings.
INSERT INTO product (product_id, org_id, org_unit_id, parent_product, product_code, short_name, long_name, subsystem, product_type_code, product_status_code, master_product_flag, available_to_orders_flag, available_date, valid_flag, addoper) VALUES
  (94100, 'CALNENIX', 'CALNENIX', 'HBMTG', 'HBMTG', 'Summit', 'Annual summit', 'MTG', 'M', 'A', 'Y', 'Y', DATE '2000-01-01', 'Y', 'ADMIN');
INSERT INTO mtg_product (product_id, start_date, end_date, addoper) VALUES
  (94100, TIMESTAMP '2030-06-10 09:00', TIMESTAMP '2030-06-12 17:00', 'ADMIN');
INSERT INTO customer (master_customer_id, sub_customer_id, org_id, org_unit_id, record_type, first_name, last_name, label_name, search_name, customer_class_code, customer_status_code, addoper) VALUES
  ('HB0000000001', 0, 'CALNENIX', 'CALNENIX', 'C', NULL, 'Harbor Hotel', 'Harbor Hotel', 'HARBOR HOTEL', 'COMPANY', 'ACTIVE', 'ADMIN');
INSERT INTO cus_facility (facility_mast_cust, facility_sub_cust, contact_mast_cust, contact_sub_cust, hotel_rooms, active_flag, addoper) VALUES
  ('HB0000000001', 0, 'HB0000000001', 0, 300, 'Y', 'ADMIN');
INSERT INTO cus_facility_hotel_room_type (facility_mast_cust, facility_sub_cust, hotel_room_type, descr, addoper) VALUES
  ('HB0000000001', 0, 'KING', 'King room', 'ADMIN');
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('MTG', 'MTG_BLOCK_TYPE', 'Block type', 'Y', 'Y', 'GROUP', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('MTG', 'MTG_BLOCK_TYPE', 'GROUP', 'Group block', 1, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;

-- Accounting and order finance: VISA receipt types authorized through the VANTIV and the
-- CYBERSOURCE payment handlers for the merchant CALNENIX, their GL cash accounts and the
-- handlers' and merchant's settings (APP014; the gateway is the stand-in of stubs/).
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('CCP', 'PAYMENT_HANDLER', 'VANTIV', 'Vantiv', 2, 'Y', 'Y', 'ADMIN'),
  ('CCP', 'PAYMENT_HANDLER', 'CYBERSOURCE', 'CyberSource', 3, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO far_receipt_type (org_id, org_unit_id, receipt_type_code, descr, display_order, credit_card_receipt_flag, default_for_new_batch_flag, active_flag, availability_code, echeck_receipt_flag, payment_handler_code, credit_card_type_code, cc_start_digits, cc_length, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'VISAVANTIV', 'Visa (Vantiv)', 3, 'Y', 'N', 'Y', 'BOTH', 'N', 'VANTIV', 'VISA', '4', '16', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'VISACYBER', 'Visa (CyberSource)', 4, 'Y', 'N', 'Y', 'BOTH', 'N', 'CYBERSOURCE', 'VISA', '4', '16', 'ADMIN');
INSERT INTO fgl_cash_account (org_id, org_unit_id, receipt_type_code, debit_account, company_number, currency_code, default_flag, default_for_web_flag, merchant_id, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'VISAVANTIV', '10100000', '01', 'USD', 'Y', 'N', 'CALNENIX', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'VISACYBER', '10100000', '01', 'USD', 'Y', 'N', 'CALNENIX', 'ADMIN');
INSERT INTO app_interface_parameter (org_id, org_unit_id, interface, parameter_name, parameter_value, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'VANTIV', 'HOST URL', 'https://gateway.test', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'VANTIV', 'TRANSACTION TIMEOUT', '60', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'CYBERSOURCE', 'HOST URL', 'https://gateway.test', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'CYBERSOURCE', 'TRANSACTION TIMEOUT', '60', 'ADMIN');
INSERT INTO app_interface_parameter_master (org_id, org_unit_id, interface, interface_ext, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'VANTIV', 'CALNENIX', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'CYBERSOURCE', 'CALNENIX', 'ADMIN');
INSERT INTO app_interface_parameter_dtl (org_id, org_unit_id, interface, interface_ext, record_type, parameter_name, parameter_value, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'VANTIV', 'CALNENIX', 'MERCHANT', 'MERCHANT ID', 'calnenix', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'VANTIV', 'CALNENIX', 'MERCHANT', 'XML USER NAME', 'calnenix', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'VANTIV', 'CALNENIX', 'MERCHANT', 'CURRENCY', 'USD', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'CYBERSOURCE', 'CALNENIX', 'MERCHANT', 'MERCHANT ID', 'calnenix', 'ADMIN'),
  ('CALNENIX', 'CALNENIX', 'CYBERSOURCE', 'CALNENIX', 'MERCHANT', 'CURRENCY', 'USD', 'ADMIN');
-- The transaction types of a receipt applied to an order line and of a write-off of its open
-- balance (OrderBalanceWriteoff sets type 5), which the open balance counts; the order products'
-- AR account and a bad-debt account to write off to, both of company 01 as a write-off checks.
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('FAR', 'TXN_TYPE', 'Transaction type', 'Y', 'Y', '1', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('FAR', 'TXN_TYPE', '1', 'Receipt', 1, 'Y', 'Y', 'ADMIN'),
  ('FAR', 'TXN_TYPE', '5', 'Write-off', 5, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO fgl_account_master (org_id, account, description, active_flag, account_class_code, account_function_code, company_number, addoper) VALUES
  ('CALNENIX', '1200', 'Accounts receivable', 'Y', 'A', 'AR', '01', 'ADMIN'),
  ('CALNENIX', '6100', 'Bad debt', 'Y', 'X', 'WRITEOFF', '01', 'ADMIN') ON CONFLICT DO NOTHING;
-- Order numbers run from 1000000001: ten digits led by 1, as AR transactions pad the order
-- numbers they carry (prefix 1, zeros to ten characters).
INSERT INTO next_number (table_name, column_name, last_number) VALUES ('ORDER_MASTER', 'ORDER_NO', 1000000000) ON CONFLICT DO NOTHING;
-- Setup, security and the program areas: an administrative access point (a group granting
-- it keeps no encrypted passwords of its members); a persona; the certification statuses, the
-- rolling expiration option and the end-of-month date mask a certification's expiry is computed
-- from.
INSERT INTO psm_accesspoint (accesspoint_code, accesspoint_descr, active_flag, administrative_flag, addoper) VALUES
  ('SECURITYADMIN', 'Administer security', 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO psm_persona (persona_code, persona_descr, active_flag, org_id, org_unit_id, addoper) VALUES
  ('CLERK', 'Clerk', 'Y', 'CALNENIX', 'CALNENIX', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, addoper) VALUES
  ('CRT', 'CERTIFICATION_STATUS', 'Certification status', 'Y', 'Y', 'ADMIN'),
  ('CRT', 'EXPR_OPTIONS', 'Expiration option', 'Y', 'Y', 'ADMIN'),
  ('CRT', 'CRT_END_MASK', 'Expiration date mask', 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('CRT', 'CERTIFICATION_STATUS', 'PENDING', 'Pending', 1, 'Y', 'Y', 'ADMIN'),
  ('CRT', 'CERTIFICATION_STATUS', 'COMPLETED', 'Completed', 2, 'Y', 'Y', 'ADMIN'),
  ('CRT', 'EXPR_OPTIONS', 'ROLLING', 'Rolling', 1, 'Y', 'Y', 'ADMIN'),
  ('CRT', 'CRT_END_MASK', 'EOM', 'End of month', 1, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
-- An advertising contract (990001) of the seed's advertiser with one insertion order (IO1)
-- on order ADV0000001: a master product line of 500.00 (invoiced, 200.00 of it paid) and a
-- surcharge line of 50.00 not yet invoiced.
INSERT INTO adv_contract (contract_id, org_id, org_unit_id, advertiser_mast_cust_id, advertiser_sub_cust_id, bill_mast_cust_id, bill_sub_cust_id, effective_date, expiration_date, contract_status_code, addoper) VALUES
  (990001, 'CALNENIX', 'CALNENIX', '000000900002', 0, '000000900002', 0, DATE '2030-01-01', DATE '2030-12-31', 'ACTIVE', 'ADMIN');
INSERT INTO order_master (order_no, order_date, org_id, org_unit_id, bill_master_customer_id, bill_sub_customer_id, ship_master_customer_id, ship_sub_customer_id, order_status_code, currency_code, adv_contract_id, addoper) VALUES
  ('ADV0000001', DATE '2030-01-15', 'CALNENIX', 'CALNENIX', '000000900002', 0, '000000900002', 0, 'A', 'USD', 990001, 'ADMIN');
INSERT INTO order_detail (order_no, order_line_no, order_date, org_id, org_unit_id, subsystem, line_status_code, order_qty, actual_unit_price, actual_unit_discount, actual_agency_unit_discount, actual_extended_amount, actual_total_amount, base_total_amount, invoice_no, currency_code, addoper) VALUES
  ('ADV0000001', 1, DATE '2030-01-15', 'CALNENIX', 'CALNENIX', 'ADV', 'A', 1, 500, 0, 0, 500, 500, 500, 'ADVINV1', 'USD', 'ADMIN'),
  ('ADV0000001', 2, DATE '2030-01-15', 'CALNENIX', 'CALNENIX', 'ADV', 'A', 1, 50, 0, 0, 50, 50, 50, NULL, 'USD', 'ADMIN');
INSERT INTO order_adv_detail (order_no, order_line_no, org_id, org_unit_id, insertion_order_no, master_product_flag, ad_date, addoper) VALUES
  ('ADV0000001', 1, 'CALNENIX', 'CALNENIX', 'IO1', 'Y', DATE '2030-03-01', 'ADMIN'),
  ('ADV0000001', 2, 'CALNENIX', 'CALNENIX', 'IO1', 'N', DATE '2030-03-01', 'ADMIN');
INSERT INTO far_txn (far_txn_no, order_no, order_line_no, org_id, org_unit_id, subsystem, txn_type_code, txn_date, actual_amount, base_amount, bill_master_customer_id, bill_sub_customer_id, invoice_no, addoper) VALUES
  (990001, 'ADV0000001', 1, 'CALNENIX', 'CALNENIX', 'ADV', '4', DATE '2030-01-15', 500, 500, '000000900002', 0, 'ADVINV1', 'ADMIN'),
  (990002, 'ADV0000001', 1, 'CALNENIX', 'CALNENIX', 'ADV', '1', DATE '2030-01-20', -200, -200, '000000900002', 0, 'ADVINV1', 'ADMIN');
-- Order XFER1: three handbook lines, the first paid 25.00, 15.00 of it by receipt 990101 and
-- 10.00 by an adjustment that no receipt carries.
INSERT INTO order_master (order_no, order_date, org_id, org_unit_id, bill_master_customer_id, bill_sub_customer_id, ship_master_customer_id, ship_sub_customer_id, ship_address_id, ship_address_type_code, order_status_code, currency_code, addoper) VALUES
  ('XFER1', DATE '2020-01-01', 'CALNENIX', 'CALNENIX', 'ORDERCUST001', 0, 'ORDERCUST001', 0, 90001, 'HOME', 'A', 'USD', 'ADMIN');
INSERT INTO order_detail (order_no, order_line_no, order_date, product_id, org_id, org_unit_id, parent_product, product_code, subsystem, product_type_code, line_status_code, ship_master_customer_id, ship_sub_customer_id, ship_address_id, ship_address_type_code, order_qty, currency_code, addoper) VALUES
  ('XFER1', 1, DATE '2020-01-01', 90001, 'CALNENIX', 'CALNENIX', 'BOOK', 'BOOK', 'INV', 'STOCK', 'A', 'ORDERCUST001', 0, 90001, 'HOME', 1, 'USD', 'ADMIN'),
  ('XFER1', 2, DATE '2020-01-01', 90001, 'CALNENIX', 'CALNENIX', 'BOOK', 'BOOK', 'INV', 'STOCK', 'A', 'ORDERCUST001', 0, 90001, 'HOME', 1, 'USD', 'ADMIN'),
  ('XFER1', 3, DATE '2020-01-01', 90001, 'CALNENIX', 'CALNENIX', 'BOOK', 'BOOK', 'INV', 'STOCK', 'A', 'ORDERCUST001', 0, 90001, 'HOME', 1, 'USD', 'ADMIN');
INSERT INTO far_receipt (receipt_no, org_id, org_unit_id, batch, currency_code, master_customer_id, sub_customer_id, bill_master_customer_id, bill_sub_customer_id, receipt_date, posted_flag, base_amount, actual_amount, receipt_type_code, addoper) VALUES
  (990101, 'CALNENIX', 'CALNENIX', 'XFER0001', 'USD', 'ORDERCUST001', 0, 'ORDERCUST001', 0, DATE '2020-01-02', 'Y', 15, 15, 'CASH', 'ADMIN');
INSERT INTO far_txn (far_txn_no, order_no, order_line_no, org_id, org_unit_id, subsystem, txn_type_code, txn_date, actual_amount, base_amount, bill_master_customer_id, bill_sub_customer_id, receipt_no, posted_flag, addoper) VALUES
  (990101, 'XFER1', 1, 'CALNENIX', 'CALNENIX', 'INV', '1', DATE '2020-01-02', -15, -15, 'ORDERCUST001', 0, 990101, 'Y', 'ADMIN'),
  (990102, 'XFER1', 1, 'CALNENIX', 'CALNENIX', 'INV', '3', DATE '2020-01-02', -10, -10, 'ORDERCUST001', 0, NULL, 'Y', 'ADMIN');

-- Customers, orders, products: the duplicate relationship (each code with its reciprocal),
-- the status of a merged duplicate, and the duplicate merge setup: the tables and customer columns
-- a merge moves to the retained customer (salutations of a kind the retained customer has are deleted).
INSERT INTO cus_relationship_type (relationship_type, descr, display_order, employment_flag, for_record_type, active_flag, system_flag, addoper) VALUES
  ('DUPLICATE', 'Duplicate', 9, 'N', 'IC', 'Y', 'Y', 'SEED') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('CUS', 'CUSTOMER_STATUS', 'DUPL', 'Duplicate', 9, 'Y', 'Y', 'SEED') ON CONFLICT DO NOTHING;
INSERT INTO cus_relationship_code (relationship_type, relationship_code, reciprocal_code, relationship_code_descr, reciprocal_code_descr, display_order, active_flag, addoper) VALUES
  ('DUPLICATE', 'MERGED_TO', 'MERGED_FROM', 'Merged to', 'Merged from', 1, 'Y', 'SEED'),
  ('DUPLICATE', 'MERGED_FROM', 'MERGED_TO', 'Merged from', 'Merged to', 2, 'Y', 'SEED') ON CONFLICT DO NOTHING;
INSERT INTO cus_dup_merge_table (table_name, merge_order, active_flag, addoper) VALUES
  ('CUS_ADDRESS_DETAIL', 1, 'Y', 'SEED'), ('CUS_COMMUNICATION', 2, 'Y', 'SEED'), ('CUS_SALUTATION', 3, 'Y', 'SEED'),
  ('CUS_RELATIONSHIP', 4, 'Y', 'SEED'), ('ORDER_MASTER', 5, 'Y', 'SEED'), ('ORDER_DETAIL', 6, 'Y', 'SEED') ON CONFLICT DO NOTHING;
INSERT INTO cus_dup_merge_column (table_name, mast_cust_column, sub_cust_column, merge_fail_action_code, addoper) VALUES
  ('CUS_ADDRESS_DETAIL', 'MASTER_CUSTOMER_ID', 'SUB_CUSTOMER_ID', 'DELETE', 'SEED'),
  ('CUS_COMMUNICATION', 'MASTER_CUSTOMER_ID', 'SUB_CUSTOMER_ID', 'DELETE', 'SEED'),
  ('CUS_SALUTATION', 'MASTER_CUSTOMER_ID', 'SUB_CUSTOMER_ID', 'DELETE', 'SEED'),
  ('CUS_RELATIONSHIP', 'MASTER_CUSTOMER_ID', 'SUB_CUSTOMER_ID', 'MERGE', 'SEED'),
  ('CUS_RELATIONSHIP', 'RELATED_MASTER_CUSTOMER_ID', 'RELATED_SUB_CUSTOMER_ID', 'MERGE', 'SEED'),
  ('ORDER_MASTER', 'BILL_MASTER_CUSTOMER_ID', 'BILL_SUB_CUSTOMER_ID', 'MERGE', 'SEED'),
  ('ORDER_MASTER', 'SHIP_MASTER_CUSTOMER_ID', 'SHIP_SUB_CUSTOMER_ID', 'MERGE', 'SEED'),
  ('ORDER_DETAIL', 'SHIP_MASTER_CUSTOMER_ID', 'SHIP_SUB_CUSTOMER_ID', 'MERGE', 'SEED') ON CONFLICT DO NOTHING;
-- The status a refund voucher of a receipt is made with (ARVouchers, ACTIVE).
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, addoper) VALUES
  ('FAR', 'VOUCHER_STATUS', 'Voucher status', 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('FAR', 'VOUCHER_STATUS', 'ACTIVE', 'Active', 1, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
-- The pay frequency of an order line paid by hand-set schedules (the split line test).
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('ORD', 'PAY_FREQUENCY', 'MANUAL', 'Manual', 2, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
-- The role an abstract submission's author has in it (a required code); the address structure
-- of the seeded country and the address detail structure of individuals and companies, the lines an
-- address's formatted address and its detail's formatted detail (the address labels) are built from.
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, addoper) VALUES
  ('ABS', 'AUTHOR_ROLE', 'Author role', 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('ABS', 'AUTHOR_ROLE', 'AUTHOR', 'Author', 1, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
-- A saved abstract call reviewer (900001), approved on 2 January 2020.
INSERT INTO abs_call_submission_type_reviewer (abs_call_submission_type_reviewer_id, org_id, org_unit_id, abs_call_code, submission_type_code, master_customer_id, sub_customer_id, participation_status_code, participation_status_date, addoper) VALUES
  (900001, 'CALNENIX', 'CALNENIX', 'REVIEWCALL', 'ABSTRACT', '000000000902', 0, 'APPROVED', DATE '2020-01-02', 'ADMIN');
INSERT INTO cus_address_structure (country_code, field_name, caption, line_no, position, delimiter, screen_flag, label_flag, required_flag, max_length, addoper) VALUES
  ('USA', 'ADDRESS_1', 'Address 1', 1, 1, NULL, 'Y', 'Y', 'N', 80, 'ADMIN'),
  ('USA', 'ADDRESS_2', 'Address 2', 2, 1, NULL, 'Y', 'Y', 'N', 80, 'ADMIN'),
  ('USA', 'ADDRESS_3', 'Address 3', 3, 1, NULL, 'Y', 'Y', 'N', 80, 'ADMIN'),
  ('USA', 'ADDRESS_4', 'Address 4', 4, 1, NULL, 'Y', 'Y', 'N', 80, 'ADMIN'),
  ('USA', 'CITY', 'City', 5, 1, ', ', 'Y', 'Y', 'N', 40, 'ADMIN'),
  ('USA', 'STATE', 'State', 5, 2, ' ', 'Y', 'Y', 'N', 40, 'ADMIN'),
  ('USA', 'POSTAL_CODE', 'Postal code', 5, 3, NULL, 'Y', 'Y', 'N', 15, 'ADMIN');
INSERT INTO cus_address_detail_structure (record_type, field_name, caption, line_no, position, screen_flag, label_flag, required_flag, addoper) VALUES
  ('I', 'LABEL_NAME', 'Name', 1, 1, 'Y', 'Y', 'N', 'ADMIN'),
  ('I', 'JOB_TITLE', 'Job title', 2, 1, 'Y', 'Y', 'N', 'ADMIN'),
  ('I', 'COMPANY_NAME', 'Company', 3, 1, 'Y', 'Y', 'N', 'ADMIN'),
  ('C', 'LABEL_NAME', 'Name', 1, 1, 'Y', 'Y', 'N', 'ADMIN'),
  ('C', 'ATTENTION_LINE', 'Attention', 2, 1, 'Y', 'Y', 'N', 'ADMIN');
-- The transaction type of a refund voucher's line (ARVouchers sets type 2 from the code list).
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('FAR', 'TXN_TYPE', '2', 'Refund', 2, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
-- The mailer id of the address change service (ACS), which a meeting's ACS run requires.
INSERT INTO app_interface_parameter (org_id, org_unit_id, interface, parameter_name, parameter_value, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'ACS', 'MAILER_ID', '900000001', 'ADMIN');
-- A meeting (ACS) at 50.00 (rate LIST/STD), set up and valid, for registrants' orders.
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('MTG', 'LINE_STATUS', 'Line status', 'Y', 'Y', 'A', 'ADMIN'),
  ('MTG', 'FULFILL_STATUS', 'Fulfillment status', 'Y', 'Y', 'A', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('MTG', 'LINE_STATUS', 'A', 'Active', 1, 'Y', 'Y', 'ADMIN'),
  ('MTG', 'FULFILL_STATUS', 'A', 'Active', 1, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO product (product_id, org_id, org_unit_id, parent_product, product_code, short_name, long_name, subsystem, product_type_code, product_status_code, master_product_flag, available_to_orders_flag, available_date, valid_flag, addoper) VALUES
  (94200, 'CALNENIX', 'CALNENIX', 'ACSMTG', 'ACSMTG', 'Forum', 'Annual forum', 'MTG', 'M', 'A', 'Y', 'Y', DATE '2000-01-01', 'Y', 'ADMIN');
INSERT INTO mtg_product (product_id, start_date, end_date, last_registration_date, capacity, max_tickets, addoper) VALUES
  (94200, TIMESTAMP '2030-09-14 09:00', TIMESTAMP '2030-09-15 17:00', TIMESTAMP '2030-09-13 00:00', 100000, 1, 'ADMIN');
INSERT INTO product_rate_code (product_id, rate_structure, rate_code, descr, sort_order, active_flag, ecommerce_flag, default_rate_flag, addoper) VALUES
  (94200, 'LIST', 'STD', 'Standard', 1, 'Y', 'N', 'Y', 'ADMIN');
INSERT INTO product_pricing (product_id, rate_structure, rate_code, currency_code, price_begin_date, price, addoper) VALUES
  (94200, 'LIST', 'STD', 'USD', DATE '2000-01-01', 50, 'ADMIN');
INSERT INTO product_account (product_id, effective_begin_date, pay_priority, taxable_flag, ar_account, ppl_account, addoper) VALUES
  (94200, DATE '2000-01-01', 1, 'N', '1200', '4000', 'ADMIN');
INSERT INTO product_revenue_distribution_master (product_id, effective_begin_date, linked_product_id, distribution_method_code, addoper) VALUES
  (94200, DATE '2000-01-01', 94200, 'PERCENT', 'ADMIN');
INSERT INTO product_revenue_distribution (product_id, effective_begin_date, revenue_account, linked_product_id, distribution_pct, priority, addoper) VALUES
  (94200, DATE '2000-01-01', '4000', 94200, 100, 1, 'ADMIN');
-- A room rental (FAC, ROOMRESERVATION) with one option product (FEES) under it and no food service.
INSERT INTO product (product_id, org_id, org_unit_id, parent_product, product_code, short_name, long_name, subsystem, product_type_code, product_status_code, master_product_flag, available_to_orders_flag, available_date, valid_flag, addoper) VALUES
  (94210, 'CALNENIX', 'CALNENIX', 'ROOMRENT', 'ROOMRENT', 'Room rental', 'Room rental', 'FAC', 'ROOMRESERVATION', 'A', 'Y', 'Y', DATE '2000-01-01', 'Y', 'ADMIN'),
  (94211, 'CALNENIX', 'CALNENIX', 'ROOMRENT', 'PROJECTOR', 'Projector', 'Projector', 'FAC', 'FEES', 'A', 'N', 'Y', DATE '2000-01-01', 'Y', 'ADMIN');
-- An order of the room rental (ROOM1, line 1), to which a room schedule may be linked, and the
-- rental's account.
INSERT INTO product_account (product_id, effective_begin_date, pay_priority, taxable_flag, ar_account, ppl_account, addoper) VALUES
  (94210, DATE '2000-01-01', 1, 'N', '1200', '4000', 'ADMIN');
INSERT INTO order_master (order_no, order_date, org_id, org_unit_id, bill_master_customer_id, bill_sub_customer_id, ship_master_customer_id, ship_sub_customer_id, ship_address_id, ship_address_type_code, order_status_code, currency_code, addoper) VALUES
  ('ROOM1', DATE '2020-01-01', 'CALNENIX', 'CALNENIX', 'ORDERCUST001', 0, 'ORDERCUST001', 0, 90001, 'HOME', 'A', 'USD', 'ADMIN');
INSERT INTO order_detail (order_no, order_line_no, related_line_no, order_date, product_id, org_id, org_unit_id, parent_product, product_code, subsystem, product_type_code, line_status_code, ship_master_customer_id, ship_sub_customer_id, ship_address_id, ship_address_type_code, order_qty, currency_code, addoper) VALUES
  ('ROOM1', 1, 1, DATE '2020-01-01', 94210, 'CALNENIX', 'CALNENIX', 'ROOMRENT', 'ROOMRENT', 'FAC', 'ROOMRESERVATION', 'A', 'ORDERCUST001', 0, 90001, 'HOME', 1, 'USD', 'ADMIN');
-- The discontinued product status, which only an inventoried product may take.
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('ORD', 'PRODUCT_STATUS', 'D', 'Discontinued', 3, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
-- A transcript product's types (printed, the one a new product takes, and subscription) and its
-- default rate in the list-price rate structure.
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('TRN', 'PRODUCT_TYPE', 'Product type', 'Y', 'Y', 'PRINTED TRANSCRIPT', 'ADMIN'),
  ('TRN', 'RATE_STRUCTURE', 'Rate structure', 'Y', 'Y', 'LIST', 'ADMIN'),
  ('TRN', 'RATE', 'Rate code', 'Y', 'Y', 'STD', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('TRN', 'PRODUCT_TYPE', 'PRINTED TRANSCRIPT', 'Printed transcript', 1, 'Y', 'Y', 'ADMIN'),
  ('TRN', 'PRODUCT_TYPE', 'SUBSCRIPTION', 'Transcript subscription', 2, 'Y', 'Y', 'ADMIN'),
  ('TRN', 'RATE_STRUCTURE', 'LIST', 'List price', 1, 'Y', 'Y', 'ADMIN'),
  ('TRN', 'RATE', 'STD', 'Standard', 1, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO rate_structure_default_rate (org_id, org_unit_id, rate_structure, subsystem, default_rate_code, def_rate_structure_rate_flag, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'LIST', 'TRN', 'STD', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
-- A customer's saved job assignment (900001), requested, and the VOL assignment status codes it
-- moves through.
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('VOL', 'ASSIGNMENT_STATUS', 'Assignment status', 'Y', 'Y', 'REQUESTED', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('VOL', 'ASSIGNMENT_STATUS', 'REQUESTED', 'Requested', 1, 'Y', 'Y', 'ADMIN'),
  ('VOL', 'ASSIGNMENT_STATUS', 'ASSIGNED', 'Assigned', 2, 'Y', 'Y', 'ADMIN'),
  ('VOL', 'ASSIGNMENT_STATUS', 'CONFIRMED', 'Confirmed', 3, 'Y', 'Y', 'ADMIN'),
  ('VOL', 'ASSIGNMENT_STATUS', 'DECLINED', 'Declined', 4, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO cus_volunteer_job_assignment (vol_customer_job_assignment_id, org_id, org_unit_id, vol_event_id, vol_event_job_id, job_code, master_customer_id, sub_customer_id, assignment_status_code, assignment_status_date, addoper) VALUES
  (900001, 'CALNENIX', 'CALNENIX', 900001, 900001, 'LITTER', '000000000902', 0, 'REQUESTED', DATE '2030-03-01', 'ADMIN');
-- Grace Hopper's saved volunteer record, pending, with no service history yet.
INSERT INTO cus_volunteer (org_id, org_unit_id, master_customer_id, sub_customer_id, volunteer_status_code, addoper) VALUES
  ('CALNENIX', 'CALNENIX', '000000000902', 0, 'PENDING', 'ADMIN');
-- The fundraising auction types, their icons in option 2.
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('FND', 'AUCTION_TYPE_CODE', 'Auction type', 'Y', 'Y', 'SILENT', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, option_2, addoper) VALUES
  ('FND', 'AUCTION_TYPE_CODE', 'SILENT', 'Silent auction', 1, 'Y', 'Y', 'silent.png', 'ADMIN'),
  ('FND', 'AUCTION_TYPE_CODE', 'LIVE', 'Live auction', 2, 'Y', 'Y', 'live.png', 'ADMIN') ON CONFLICT DO NOTHING;
-- A fundraising moves plan type, which moves plan templates take.
INSERT INTO fnd_moves_plan_type (org_id, org_unit_id, moves_plan_type, moves_plan_type_descr, active_flag, addoper) VALUES
  ('CALNENIX', 'CALNENIX', 'MAJOR', 'Major gifts', 'Y', 'ADMIN');
-- General ledger: a segment type, and an organization with accounts of 10 characters separated
-- by "-" and no accounts yet, whose account structure can still be set up (with the accounting
-- and acknowledgement methods an organization needs).
INSERT INTO app_type (subsystem, type, descr, active_flag, system_flag, primary_code, addoper) VALUES
  ('FGL', 'GL_SEGMENT_TYPE', 'Segment type', 'Y', 'Y', 'NATURAL', 'ADMIN'),
  ('APP', 'ACCOUNTING_METHOD', 'Accounting method', 'Y', 'Y', 'ACCRUAL', 'ADMIN'),
  ('ORD', 'ACK_INVOICE_METHOD', 'Acknowledgement delivery method', 'Y', 'Y', 'MAIL', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_code (subsystem, type, code, descr, display_order, active_flag, system_flag, addoper) VALUES
  ('FGL', 'GL_SEGMENT_TYPE', 'NATURAL', 'Natural account', 1, 'Y', 'Y', 'ADMIN'),
  ('APP', 'ACCOUNTING_METHOD', 'ACCRUAL', 'Accrual', 1, 'Y', 'Y', 'ADMIN'),
  ('ORD', 'ACK_INVOICE_METHOD', 'MAIL', 'Mail', 1, 'Y', 'Y', 'ADMIN') ON CONFLICT DO NOTHING;
INSERT INTO app_organization (org_id, org_name, currency_code, default_country_code, fiscal_year_end, default_credit_terms, accounting_method_code, ack_invoice_method_code, gl_fixed_account_length, gl_account_length, gl_account_separator, addoper) VALUES
  ('GLMASK', 'Ledger masks', 'USD', 'USA', 12, 'NET30', 'ACCRUAL', 'MAIL', 'Y', 10, '-', 'ADMIN');
